/*
 * Reads a user-settings XML document into a UserSettings object, including its arrays of
 * ToolbarDescription and QueryDescription, and exposes that reader through an XmlSerializer
 * subclass. Control enters at BExUserSettingsSerializer.Deserialize, which calls
 * Read7_UserSettings. That method calls Read1_UserSettings, which fills scalar members directly
 * and calls Read2_ToolbarDescription and Read4_QueryDescription for each array item. Read4 in turn
 * uses Read5_QueryType to turn enum text into a value. Every name test compares strings by
 * reference against atoms that InitIDs adds to the reader's NameTable, so InitIDs must have run
 * before any Read method is used. Serialization goes the other way through
 * XmlSerializationWriter1.
 */
namespace BExLocalFormularParser {
    using System;
    using System.Xml.Serialization;
    using System.Xml;
    using dramevel.bi.et.analyzer.api;
    
    
    /// <summary>
    /// Extends XmlSerializationReader. All parsing state lives in the base Reader plus the id
    /// fields below, so each reader object serves one pass over one XmlReader.
    /// </summary>
    public class XmlSerializationReader1 : System.Xml.Serialization.XmlSerializationReader {
        
        /// <summary>
        /// Each idN field holds the atomized copy of one element or type name from the reader's
        /// NameTable. The read methods compare names with (object) casts, which is reference
        /// equality. That only matches because XmlReader returns LocalName and NamespaceURI as
        /// atoms of the same table that InitIDs filled.
        /// </summary>
        private string id16_Visibility;
        
        private string id12_DisplaySystemNameInLocalHistory;
        
        private string id3_TraceActive;
        
        private string id4_MaximumHistoryEntries;
        
        private string id15_Rows;
        
        private string id21_ArrayOfQueryDescription;
        
        private string id19_ArrayOfToolbarDescription;
        
        private string id10_LaunchLegacyVersion;
        
        private string id27_GenUniId;
        
        private string id26_WorkbookId;
        
        private string id6_ToolbarDescription;
        
        /// <summary>
        /// The namespace atom that every element and xsi:type test in this class must match,
        /// together with the local-name atom.
        /// </summary>
        private string id2_Item;
        
        private string id25_ViewName;
        
        private string id1_UserSettings;
        
        private string id24_Text;
        
        private string id22_CompId;
        
        private string id18_Position;
        
        private string id23_InfoCube;
        
        private string id28_SystemID;
        
        private string id9_DisplayMessagesAutomatically;
        
        private string id20_QueryType;
        
        private string id13_Left;
        
        private string id5_ToolBarDescription;
        
        private string id7_QueryDescription;
        
        private string id8_LogOnWithGuiAttached;
        
        private string id11_CollectStatisticInformation;
        
        private string id17_ToolbarName;
        
        private string id14_Top;
        
        /// <summary>
        /// Builds a UserSettings object from the current element. Child elements may come in any
        /// order. Each scalar member is taken at most once, tracked in paramsRead. The two array
        /// members have no such guard, so a repeated wrapper element replaces the array read before
        /// it. Anything unmatched is passed to UnknownNode.
        /// </summary>
        private UserSettings Read1_UserSettings(bool checkType) {
            // The xsi:type attribute is only looked up when checkType is true. Read3_Object passes
            // false because it has already read and matched the type.
            System.Xml.XmlQualifiedName xsiType = checkType ? this.GetXsiType() : null;
            if (checkType) {
                // The empty branch means "accept": either there is no xsi:type, or it names
                // exactly UserSettings in the expected namespace. Any other declared type throws.
                if (((xsiType == null) 
                            || (((object)(xsiType.Name) == (object)(this.id1_UserSettings)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item))))) {
                }
                else {
                    throw this.CreateUnknownTypeException(xsiType);
                }
            }
            UserSettings o;
            try {
                // Activator needs an accessible parameterless constructor. Its two failure modes
                // are rethrown as the serializer's own exception types, with the class name in the
                // message.
                o = ((UserSettings)(System.Activator.CreateInstance(typeof(UserSettings))));
            }
            catch (System.MissingMethodException) {
                throw this.CreateInaccessibleConstructorException("UserSettings");
            }
            catch (System.Security.SecurityException) {
                throw this.CreateCtorHasSecurityException("UserSettings");
            }
            // One flag per member, in member order. Once a flag is set, a second element with the
            // same name no longer matches its branch and falls through to UnknownNode, so the
            // first occurrence wins.
            bool[] paramsRead = new bool[9];
            // Attribute nodes are walked before content. Namespace declarations are ignored, and
            // every other attribute counts as unknown because UserSettings maps no attributes.
            while (this.Reader.MoveToNextAttribute()) {
                if (!this.IsXmlnsAttribute(this.Reader.Name)) {
                    this.UnknownNode(((object)(o)));
                }
            }
            // Returns from the last attribute to the element node itself. Without this,
            // IsEmptyElement and ReadStartElement would act on an attribute.
            this.Reader.MoveToElement();
            // A self-closing <UserSettings/> gives the object exactly as its constructor left it.
            // Skip moves the reader past it, so the caller does not see it again.
            if (this.Reader.IsEmptyElement) {
                this.Reader.Skip();
                return o;
            }
            this.Reader.ReadStartElement();
            this.Reader.MoveToContent();
            // Loops until the closing tag. The MoveToContent at the bottom of each pass skips
            // whitespace, comments and processing instructions, so each test sees an element, text
            // or the end tag.
            while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                    if (((paramsRead[0] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id3_TraceActive)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        // XmlConvert.ToBoolean accepts "true", "false", "1" and "0", with
                        // surrounding whitespace trimmed. Any other text, such as "True" or "yes",
                        // throws FormatException.
                        o.TraceActive = System.Xml.XmlConvert.ToBoolean(this.Reader.ReadElementString());
                        paramsRead[0] = true;
                    }
                    else if (((paramsRead[1] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id4_MaximumHistoryEntries)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        // XmlConvert.ToInt32 throws FormatException on non-numeric text and
                        // OverflowException beyond the Int32 range, for example on "3000000000".
                        o.MaximumHistoryEntries = System.Xml.XmlConvert.ToInt32(this.Reader.ReadElementString());
                        paramsRead[1] = true;
                    }
                    else if ((((object)(this.Reader.LocalName) == (object)(this.id5_ToolBarDescription)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        // When the wrapper carries xsi:nil="true", ReadNull consumes it and
                        // returns true. The property is then left at its constructor value instead
                        // of being assigned.
                        if (!this.ReadNull()) {
                            // The array is filled through a growable buffer. EnsureArrayIndex
                            // enlarges a_2_0 whenever index ca_2_0 does not fit, and ca_2_0 counts
                            // the items stored. With three items the count ends at 3, and
                            // ShrinkArray trims the buffer to exactly three.
                            ToolbarDescription[] a_2_0 = null;
                            int ca_2_0 = 0;
                            // An empty wrapper such as <ToolBarDescription/> leaves the count at
                            // zero. The property is still assigned from ShrinkArray below.
                            if (this.Reader.IsEmptyElement) {
                                this.Reader.Skip();
                            }
                            else {
                                this.Reader.ReadStartElement();
                                this.Reader.MoveToContent();
                                while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                                    if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                                        if ((((object)(this.Reader.LocalName) == (object)(this.id6_ToolbarDescription)) 
                                                    && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                                            a_2_0 = ((ToolbarDescription[])(this.EnsureArrayIndex(a_2_0, ca_2_0, typeof(ToolbarDescription))));
                                            // Each item is read with checkType true, so an item
                                            // may carry its own xsi:type, but only
                                            // ToolbarDescription is accepted.
                                            a_2_0[ca_2_0++] = this.Read2_ToolbarDescription(true);
                                        }
                                        else {
                                            // Inside the wrapper, foreign elements and text are
                                            // passed to UnknownNode with no target object, which
                                            // skips them.
                                            this.UnknownNode(null);
                                        }
                                    }
                                    else {
                                        this.UnknownNode(null);
                                    }
                                    this.Reader.MoveToContent();
                                }
                                // Consumes the wrapper's closing tag so the outer loop resumes at
                                // the next UserSettings child.
                                this.ReadEndElement();
                            }
                            // This assignment replaces any array set by an earlier
                            // ToolBarDescription wrapper in the same document.
                            o.ToolBarDescription = ((ToolbarDescription[])(this.ShrinkArray(a_2_0, ca_2_0, typeof(ToolbarDescription), false)));
                        }
                    }
                    else if ((((object)(this.Reader.LocalName) == (object)(this.id7_QueryDescription)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        if (!this.ReadNull()) {
                            QueryDescription[] a_8_0 = null;
                            int ca_8_0 = 0;
                            if (this.Reader.IsEmptyElement) {
                                this.Reader.Skip();
                            }
                            else {
                                this.Reader.ReadStartElement();
                                this.Reader.MoveToContent();
                                while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                                    if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                                        if ((((object)(this.Reader.LocalName) == (object)(this.id7_QueryDescription)) 
                                                    && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                                            a_8_0 = ((QueryDescription[])(this.EnsureArrayIndex(a_8_0, ca_8_0, typeof(QueryDescription))));
                                            a_8_0[ca_8_0++] = this.Read4_QueryDescription(true);
                                        }
                                        else {
                                            this.UnknownNode(null);
                                        }
                                    }
                                    else {
                                        this.UnknownNode(null);
                                    }
                                    this.Reader.MoveToContent();
                                }
                                this.ReadEndElement();
                            }
                            // As with toolbars, a second QueryDescription wrapper overwrites the
                            // array read from the first.
                            o.QueryDescription = ((QueryDescription[])(this.ShrinkArray(a_8_0, ca_8_0, typeof(QueryDescription), false)));
                        }
                    }
                    else if (((paramsRead[4] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id8_LogOnWithGuiAttached)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.LogOnWithGuiAttached = System.Xml.XmlConvert.ToBoolean(this.Reader.ReadElementString());
                        paramsRead[4] = true;
                    }
                    else if (((paramsRead[5] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id9_DisplayMessagesAutomatically)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.DisplayMessagesAutomatically = System.Xml.XmlConvert.ToBoolean(this.Reader.ReadElementString());
                        paramsRead[5] = true;
                    }
                    else if (((paramsRead[6] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id10_LaunchLegacyVersion)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.LaunchLegacyVersion = System.Xml.XmlConvert.ToBoolean(this.Reader.ReadElementString());
                        paramsRead[6] = true;
                    }
                    else if (((paramsRead[7] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id11_CollectStatisticInformation)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.CollectStatisticInformation = System.Xml.XmlConvert.ToBoolean(this.Reader.ReadElementString());
                        paramsRead[7] = true;
                    }
                    else if (((paramsRead[8] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id12_DisplaySystemNameInLocalHistory)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.DisplaySystemNameInLocalHistory = System.Xml.XmlConvert.ToBoolean(this.Reader.ReadElementString());
                        paramsRead[8] = true;
                    }
                    else {
                        // Unmatched or repeated child elements are reported against o, so
                        // UnknownNode can name the object being filled. It then skips the element.
                        this.UnknownNode(((object)(o)));
                    }
                }
                else {
                    // Text or other non-element content directly inside UserSettings is handled
                    // the same way.
                    this.UnknownNode(((object)(o)));
                }
                this.Reader.MoveToContent();
            }
            // Consumes </UserSettings>, leaving the reader on whatever follows the root.
            this.ReadEndElement();
            return o;
        }
        
        /// <summary>
        /// Builds one ToolbarDescription in the same way as Read1_UserSettings. There are six
        /// single-occurrence members: Left, Top, Rows and Position as Int32, Visibility as Boolean,
        /// and ToolbarName as text. Unknown attributes, unknown elements and repeats go to
        /// UnknownNode.
        /// </summary>
        private ToolbarDescription Read2_ToolbarDescription(bool checkType) {
            System.Xml.XmlQualifiedName xsiType = checkType ? this.GetXsiType() : null;
            if (checkType) {
                if (((xsiType == null) 
                            || (((object)(xsiType.Name) == (object)(this.id6_ToolbarDescription)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item))))) {
                }
                else {
                    throw this.CreateUnknownTypeException(xsiType);
                }
            }
            ToolbarDescription o;
            try {
                o = ((ToolbarDescription)(System.Activator.CreateInstance(typeof(ToolbarDescription))));
            }
            catch (System.MissingMethodException) {
                throw this.CreateInaccessibleConstructorException("ToolbarDescription");
            }
            catch (System.Security.SecurityException) {
                throw this.CreateCtorHasSecurityException("ToolbarDescription");
            }
            // Six flags, one for each member read below, in the order they are tested.
            bool[] paramsRead = new bool[6];
            while (this.Reader.MoveToNextAttribute()) {
                if (!this.IsXmlnsAttribute(this.Reader.Name)) {
                    this.UnknownNode(((object)(o)));
                }
            }
            this.Reader.MoveToElement();
            if (this.Reader.IsEmptyElement) {
                this.Reader.Skip();
                return o;
            }
            this.Reader.ReadStartElement();
            this.Reader.MoveToContent();
            while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                    if (((paramsRead[0] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id13_Left)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.Left = System.Xml.XmlConvert.ToInt32(this.Reader.ReadElementString());
                        paramsRead[0] = true;
                    }
                    else if (((paramsRead[1] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id14_Top)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.Top = System.Xml.XmlConvert.ToInt32(this.Reader.ReadElementString());
                        paramsRead[1] = true;
                    }
                    else if (((paramsRead[2] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id15_Rows)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.Rows = System.Xml.XmlConvert.ToInt32(this.Reader.ReadElementString());
                        paramsRead[2] = true;
                    }
                    else if (((paramsRead[3] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id16_Visibility)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.Visibility = System.Xml.XmlConvert.ToBoolean(this.Reader.ReadElementString());
                        paramsRead[3] = true;
                    }
                    else if (((paramsRead[4] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id17_ToolbarName)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        // ReadElementString returns the element's text. For <ToolbarName/> that is
                        // an empty string, not null. Child elements inside it cause an exception.
                        o.ToolbarName = this.Reader.ReadElementString();
                        paramsRead[4] = true;
                    }
                    else if (((paramsRead[5] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id18_Position)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.Position = System.Xml.XmlConvert.ToInt32(this.Reader.ReadElementString());
                        paramsRead[5] = true;
                    }
                    else {
                        this.UnknownNode(((object)(o)));
                    }
                }
                else {
                    this.UnknownNode(((object)(o)));
                }
                this.Reader.MoveToContent();
            }
            this.ReadEndElement();
            return o;
        }
        
        /// <summary>
        /// Reads an element whose CLR type is only known from its xsi:type. A nil element yields
        /// null when isNullable is true. The three class names are routed to their readers with
        /// checkType false, because the type was just matched. The two array types and QueryType
        /// are parsed inline, and other type names go to ReadTypedPrimitive.
        /// </summary>
        private object Read3_Object(bool isNullable, bool checkType) {
            if ((isNullable && this.ReadNull())) {
                return null;
            }
            if (checkType) {
                System.Xml.XmlQualifiedName xsiType = this.GetXsiType();
                if ((xsiType == null)) {
                    // With no xsi:type, the value is read as xsd:anyType, so ReadTypedPrimitive
                    // decides the result from the element's content.
                    return this.ReadTypedPrimitive(new System.Xml.XmlQualifiedName("anyType", "http://www.w3.org/2001/XMLSchema"));
                }
                else if ((((object)(xsiType.Name) == (object)(this.id1_UserSettings)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item)))) {
                    return this.Read1_UserSettings(false);
                }
                else if ((((object)(xsiType.Name) == (object)(this.id7_QueryDescription)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item)))) {
                    return this.Read4_QueryDescription(false);
                }
                else if ((((object)(xsiType.Name) == (object)(this.id6_ToolbarDescription)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item)))) {
                    return this.Read2_ToolbarDescription(false);
                }
                else if ((((object)(xsiType.Name) == (object)(this.id19_ArrayOfToolbarDescription)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item)))) {
                    // Stays null when the element is nil. Otherwise it receives the trimmed array,
                    // which may have zero length for an empty element.
                    ToolbarDescription[] a_0_0_0 = null;
                    if (!this.ReadNull()) {
                        ToolbarDescription[] a_0_0 = ((ToolbarDescription[])(null));
                        int ca_0_0 = 0;
                        if (this.Reader.IsEmptyElement) {
                            this.Reader.Skip();
                        }
                        else {
                            this.Reader.ReadStartElement();
                            this.Reader.MoveToContent();
                            while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                                if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                                    if ((((object)(this.Reader.LocalName) == (object)(this.id6_ToolbarDescription)) 
                                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                                        a_0_0 = ((ToolbarDescription[])(this.EnsureArrayIndex(a_0_0, ca_0_0, typeof(ToolbarDescription))));
                                        a_0_0[ca_0_0++] = this.Read2_ToolbarDescription(true);
                                    }
                                    else {
                                        this.UnknownNode(null);
                                    }
                                }
                                else {
                                    this.UnknownNode(null);
                                }
                                this.Reader.MoveToContent();
                            }
                            this.ReadEndElement();
                        }
                        a_0_0_0 = ((ToolbarDescription[])(this.ShrinkArray(a_0_0, ca_0_0, typeof(ToolbarDescription), false)));
                    }
                    return a_0_0_0;
                }
                else if ((((object)(xsiType.Name) == (object)(this.id20_QueryType)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item)))) {
                    // An enum value is simple text content, so the element is opened, its text is
                    // read with ReadString and converted by Read5_QueryType, and the element is
                    // closed. Unknown text throws there.
                    this.Reader.ReadStartElement();
                    object e = this.Read5_QueryType(this.Reader.ReadString());
                    this.ReadEndElement();
                    return e;
                }
                else if ((((object)(xsiType.Name) == (object)(this.id21_ArrayOfQueryDescription)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item)))) {
                    QueryDescription[] a_16_0_0 = null;
                    if (!this.ReadNull()) {
                        QueryDescription[] a_16_0 = ((QueryDescription[])(null));
                        int ca_16_0 = 0;
                        if (this.Reader.IsEmptyElement) {
                            this.Reader.Skip();
                        }
                        else {
                            this.Reader.ReadStartElement();
                            this.Reader.MoveToContent();
                            while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                                if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                                    if ((((object)(this.Reader.LocalName) == (object)(this.id7_QueryDescription)) 
                                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                                        a_16_0 = ((QueryDescription[])(this.EnsureArrayIndex(a_16_0, ca_16_0, typeof(QueryDescription))));
                                        a_16_0[ca_16_0++] = this.Read4_QueryDescription(true);
                                    }
                                    else {
                                        this.UnknownNode(null);
                                    }
                                }
                                else {
                                    this.UnknownNode(null);
                                }
                                this.Reader.MoveToContent();
                            }
                            this.ReadEndElement();
                        }
                        a_16_0_0 = ((QueryDescription[])(this.ShrinkArray(a_16_0, ca_16_0, typeof(QueryDescription), false)));
                    }
                    return a_16_0_0;
                }
                else {
                    // Any other declared type, such as xsd:int or xsd:string, is left to
                    // ReadTypedPrimitive.
                    return this.ReadTypedPrimitive(((System.Xml.XmlQualifiedName)(xsiType)));
                }
            }
            else {
                // Without a type check, the result is a bare object. Its attributes and children
                // are not mapped: all of them are passed to UnknownNode and consumed, so the
                // reader still ends after the element.
                object o = new object();
                while (this.Reader.MoveToNextAttribute()) {
                    if (!this.IsXmlnsAttribute(this.Reader.Name)) {
                        this.UnknownNode(((object)(o)));
                    }
                }
                this.Reader.MoveToElement();
                if (this.Reader.IsEmptyElement) {
                    this.Reader.Skip();
                    return o;
                }
                this.Reader.ReadStartElement();
                this.Reader.MoveToContent();
                while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                    if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                        this.UnknownNode(((object)(o)));
                    }
                    else {
                        this.UnknownNode(((object)(o)));
                    }
                    this.Reader.MoveToContent();
                }
                this.ReadEndElement();
                return o;
            }
        }
        
        /// <summary>
        /// Builds one QueryDescription. There are eight single-occurrence members: QueryType goes
        /// through Read5_QueryType, and CompId, InfoCube, Text, ViewName, WorkbookId, GenUniId and
        /// SystemID are taken as plain element text. Unknown or repeated content goes to
        /// UnknownNode.
        /// </summary>
        private QueryDescription Read4_QueryDescription(bool checkType) {
            System.Xml.XmlQualifiedName xsiType = checkType ? this.GetXsiType() : null;
            if (checkType) {
                if (((xsiType == null) 
                            || (((object)(xsiType.Name) == (object)(this.id7_QueryDescription)) 
                            && ((object)(xsiType.Namespace) == (object)(this.id2_Item))))) {
                }
                else {
                    throw this.CreateUnknownTypeException(xsiType);
                }
            }
            QueryDescription o;
            try {
                o = ((QueryDescription)(System.Activator.CreateInstance(typeof(QueryDescription))));
            }
            catch (System.MissingMethodException) {
                throw this.CreateInaccessibleConstructorException("QueryDescription");
            }
            catch (System.Security.SecurityException) {
                throw this.CreateCtorHasSecurityException("QueryDescription");
            }
            // Eight flags, one per member, in the order of the branches below.
            bool[] paramsRead = new bool[8];
            while (this.Reader.MoveToNextAttribute()) {
                if (!this.IsXmlnsAttribute(this.Reader.Name)) {
                    this.UnknownNode(((object)(o)));
                }
            }
            this.Reader.MoveToElement();
            if (this.Reader.IsEmptyElement) {
                this.Reader.Skip();
                return o;
            }
            this.Reader.ReadStartElement();
            this.Reader.MoveToContent();
            while ((this.Reader.NodeType != System.Xml.XmlNodeType.EndElement)) {
                if ((this.Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                    if (((paramsRead[0] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id20_QueryType)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        // The element text is converted by name, so <QueryType>View</QueryType>
                        // sets QueryType.View. Text that is neither a listed name nor an integer
                        // throws.
                        o.QueryType = this.Read5_QueryType(this.Reader.ReadElementString());
                        paramsRead[0] = true;
                    }
                    else if (((paramsRead[1] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id22_CompId)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        // The text is stored as is, without trimming. An empty element gives an
                        // empty string.
                        o.CompId = this.Reader.ReadElementString();
                        paramsRead[1] = true;
                    }
                    else if (((paramsRead[2] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id23_InfoCube)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.InfoCube = this.Reader.ReadElementString();
                        paramsRead[2] = true;
                    }
                    else if (((paramsRead[3] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id24_Text)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.Text = this.Reader.ReadElementString();
                        paramsRead[3] = true;
                    }
                    else if (((paramsRead[4] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id25_ViewName)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.ViewName = this.Reader.ReadElementString();
                        paramsRead[4] = true;
                    }
                    else if (((paramsRead[5] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id26_WorkbookId)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.WorkbookId = this.Reader.ReadElementString();
                        paramsRead[5] = true;
                    }
                    else if (((paramsRead[6] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id27_GenUniId)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.GenUniId = this.Reader.ReadElementString();
                        paramsRead[6] = true;
                    }
                    else if (((paramsRead[7] == false) 
                                && ((object)(this.Reader.LocalName) == (object)(this.id28_SystemID)) 
                                && ((object)(this.Reader.NamespaceURI) == (object)(this.id2_Item)))) {
                        o.SystemID = this.Reader.ReadElementString();
                        paramsRead[7] = true;
                    }
                    else {
                        this.UnknownNode(((object)(o)));
                    }
                }
                else {
                    this.UnknownNode(((object)(o)));
                }
                this.Reader.MoveToContent();
            }
            this.ReadEndElement();
            return o;
        }
        
        /// <summary>
        /// Matching is exact and case-sensitive: "query" or " Query" with spaces throws. A member
        /// without a case here is read from the number the writer writes for it.
        /// </summary>
        private QueryType Read5_QueryType(string s) {
            switch (s) {
                case "InfoProvider":
                    return QueryType.InfoProvider;
                case "Query":
                    return QueryType.Query;
                case "View":
                    return QueryType.View;
                case "Workbook":
                    return QueryType.Workbook;
                default:
                    long lValue;
                    // Any text that long.TryParse accepts, such as "12" or "-1", becomes that
                    // numeric value cast to QueryType, whether or not a member has that value.
                    if (long.TryParse(s, out lValue)) return (QueryType)lValue;
                    throw this.CreateUnknownConstantException(s, typeof(QueryType));
            }
        }
        
        /// <summary>
        /// Left empty because none of the read methods here resolve objects by id or href, so no
        /// read callbacks are registered.
        /// </summary>
        protected override void InitCallbacks() {
        }
        
        /// <summary>
        /// Entry point for one document. MoveToContent skips the XML declaration, comments and
        /// whitespace to reach the root. A root with any other name or namespace throws. If the
        /// reader is not on an element, for example at end of input, UnknownNode is called and null
        /// is returned. These tests use string ==, which compares values.
        /// </summary>
        public object Read7_UserSettings() {
            object o = null;
            Reader.MoveToContent();
            if ((Reader.NodeType == System.Xml.XmlNodeType.Element)) {
                if (((Reader.LocalName == id1_UserSettings) 
                            && (Reader.NamespaceURI == id2_Item))) {
                    o = Read1_UserSettings(true);
                }
                else {
                    throw CreateUnknownNodeException();
                }
            }
            else {
                UnknownNode(null);
            }
            return o;
        }
        
        /// <summary>
        /// NameTable.Add returns the table's single shared instance for each string. Storing those
        /// instances is what makes the reference comparisons in the read methods work. Order does
        /// not matter, but all of them must be set before reading starts.
        /// </summary>
        protected override void InitIDs() {
            this.id16_Visibility = base.Reader.NameTable.Add("Visibility");
            this.id12_DisplaySystemNameInLocalHistory = base.Reader.NameTable.Add("DisplaySystemNameInLocalHistory");
            this.id3_TraceActive = base.Reader.NameTable.Add("TraceActive");
            this.id4_MaximumHistoryEntries = base.Reader.NameTable.Add("MaximumHistoryEntries");
            this.id15_Rows = base.Reader.NameTable.Add("Rows");
            this.id21_ArrayOfQueryDescription = base.Reader.NameTable.Add("ArrayOfQueryDescription");
            this.id19_ArrayOfToolbarDescription = base.Reader.NameTable.Add("ArrayOfToolbarDescription");
            this.id10_LaunchLegacyVersion = base.Reader.NameTable.Add("LaunchLegacyVersion");
            this.id27_GenUniId = base.Reader.NameTable.Add("GenUniId");
            this.id26_WorkbookId = base.Reader.NameTable.Add("WorkbookId");
            this.id6_ToolbarDescription = base.Reader.NameTable.Add("ToolbarDescription");
            // Sets the namespace atom used in every element and xsi:type test.
            this.id2_Item = base.Reader.NameTable.Add("");
            this.id25_ViewName = base.Reader.NameTable.Add("ViewName");
            this.id1_UserSettings = base.Reader.NameTable.Add("UserSettings");
            this.id24_Text = base.Reader.NameTable.Add("Text");
            this.id22_CompId = base.Reader.NameTable.Add("CompId");
            this.id18_Position = base.Reader.NameTable.Add("Position");
            this.id23_InfoCube = base.Reader.NameTable.Add("InfoCube");
            this.id28_SystemID = base.Reader.NameTable.Add("SystemID");
            this.id9_DisplayMessagesAutomatically = base.Reader.NameTable.Add("DisplayMessagesAutomatically");
            this.id20_QueryType = base.Reader.NameTable.Add("QueryType");
            this.id13_Left = base.Reader.NameTable.Add("Left");
            this.id5_ToolBarDescription = base.Reader.NameTable.Add("ToolBarDescription");
            this.id7_QueryDescription = base.Reader.NameTable.Add("QueryDescription");
            this.id8_LogOnWithGuiAttached = base.Reader.NameTable.Add("LogOnWithGuiAttached");
            this.id11_CollectStatisticInformation = base.Reader.NameTable.Add("CollectStatisticInformation");
            this.id17_ToolbarName = base.Reader.NameTable.Add("ToolbarName");
            this.id14_Top = base.Reader.NameTable.Add("Top");
        }
    }
    
    /// <summary>
    /// An XmlSerializer whose reading and writing are done by the two classes above instead of a
    /// mapping built from the types. Serialize and Deserialize on the base class create them
    /// through CreateReader and CreateWriter.
    /// </summary>
    public class BExUserSettingsSerializer : System.Xml.Serialization.XmlSerializer {
        
        public BExUserSettingsSerializer() {
        }
        
        /// <summary>
        /// A new reader object is returned on each call, so no parse state carries over between
        /// documents.
        /// </summary>
        protected override System.Xml.Serialization.XmlSerializationReader CreateReader() {
            return new XmlSerializationReader1();
        }
        
        protected override System.Xml.Serialization.XmlSerializationWriter CreateWriter() {
            return new XmlSerializationWriter1();
        }

        /// <summary>
        /// Always returns true without looking at the reader. A wrong root element is only detected
        /// later, when Read7_UserSettings throws.
        /// </summary>
        public override bool CanDeserialize(System.Xml.XmlReader xmlReader) {
            return true;
        }
        
        /// <summary>
        /// The cast assumes the writer came from CreateWriter. Any other XmlSerializationWriter
        /// type causes InvalidCastException.
        /// </summary>
        protected override void Serialize(object objectToSerialize, System.Xml.Serialization.XmlSerializationWriter writer) {
            ((XmlSerializationWriter1)(writer)).Write6_UserSettings(objectToSerialize);
        }
        
        /// <summary>
        /// The result is a UserSettings instance, or null when the reader was not positioned on an
        /// element.
        /// </summary>
        protected override object Deserialize(System.Xml.Serialization.XmlSerializationReader reader) {
            return ((XmlSerializationReader1)(reader)).Read7_UserSettings();
        }
    }
}
