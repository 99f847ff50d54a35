Partial Friend NotInheritable Class BExHWindQueryProperties
    Inherits System.Windows.Forms.Form

#Disable Warning
#Enable Warning
End Class
