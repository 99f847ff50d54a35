''' <exclude/>

Friend Interface IQDValueType

    '' valuetype / srvValueTypeBase
    ' Liefert den Charakteristikdeskriptor in Abhängigkeit von der View, in welcher der ValueType angezeigt wird.
    Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic

End Interface
