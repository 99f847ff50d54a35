#pragma warning disable 1591

namespace BExLocalFormularParser {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("sgen", "2.0.50727.46")]
    public class XmlSerializationWriter1 : System.Xml.Serialization.XmlSerializationWriter {
        
        private void Write1_UserSettings(string n, string ns, dramevel.bi.et.analyzer.api.UserSettings o, bool needType) {
            System.Type t1;
            if (!needType) {
                t1 = o.GetType();
                if ((object)(t1) != (object)(typeof(dramevel.bi.et.analyzer.api.UserSettings))) {
                    throw base.CreateUnknownTypeException(o);
                }
            }
            base.WriteStartElement(n, ns, ((object)(o)));
            if (needType) WriteXsiType(@"UserSettings", @"");
            {
                base.WriteElementStringRaw("TraceActive", @"", System.Xml.XmlConvert.ToString((bool)((bool)o.TraceActive)));
                base.WriteElementStringRaw("MaximumHistoryEntries", @"", System.Xml.XmlConvert.ToString((int)((int)o.MaximumHistoryEntries)));
                dramevel.bi.et.analyzer.api.ToolbarDescription[] a2 = (dramevel.bi.et.analyzer.api.ToolbarDescription[])((dramevel.bi.et.analyzer.api.ToolbarDescription[])o.ToolBarDescription);
                if (a2 != null) {
                    base.WriteStartElement("ToolBarDescription", @"");
                    for (int ia2 = 0; ia2 < ((dramevel.bi.et.analyzer.api.ToolbarDescription[])a2).Length; ia2++) {
                        Write2_ToolbarDescription("ToolbarDescription", @"", ((dramevel.bi.et.analyzer.api.ToolbarDescription[])a2)[ia2], false);
                    }
                    {
                        base.WriteEndElement();
                    }
                }
                dramevel.bi.et.analyzer.api.QueryDescription[] a3 = (dramevel.bi.et.analyzer.api.QueryDescription[])((dramevel.bi.et.analyzer.api.QueryDescription[])o.QueryDescription);
                if (a3 != null) {
                    base.WriteStartElement("QueryDescription", @"");
                    for (int ia3 = 0; ia3 < ((dramevel.bi.et.analyzer.api.QueryDescription[])a3).Length; ia3++) {
                        Write4_QueryDescription("QueryDescription", @"", ((dramevel.bi.et.analyzer.api.QueryDescription[])a3)[ia3], false);
                    }
                    {
                        base.WriteEndElement();
                    }
                }
                base.WriteElementStringRaw("LogOnWithGuiAttached", @"", System.Xml.XmlConvert.ToString((bool)((bool)o.LogOnWithGuiAttached)));
                base.WriteElementStringRaw("DisplayMessagesAutomatically", @"", System.Xml.XmlConvert.ToString((bool)((bool)o.DisplayMessagesAutomatically)));
                base.WriteElementStringRaw("LaunchLegacyVersion", @"", System.Xml.XmlConvert.ToString((bool)((bool)o.LaunchLegacyVersion)));
                base.WriteElementStringRaw("CollectStatisticInformation", @"", System.Xml.XmlConvert.ToString((bool)((bool)o.CollectStatisticInformation)));
                base.WriteElementStringRaw("DisplaySystemNameInLocalHistory", @"", System.Xml.XmlConvert.ToString((bool)((bool)o.DisplaySystemNameInLocalHistory)));
            }
            base.WriteEndElement(o);
        }
        
        private void Write2_ToolbarDescription(string n, string ns, dramevel.bi.et.analyzer.api.ToolbarDescription o, bool needType) {
            if (!needType) {
                System.Type t = o.GetType();
                if ((object)(t) != (object)(typeof(dramevel.bi.et.analyzer.api.ToolbarDescription))) {
                    throw base.CreateUnknownTypeException(o);
                }
            }
            base.WriteStartElement(n, ns, ((object)(o)));
            if (needType) WriteXsiType(@"ToolbarDescription", @"");
            {
                base.WriteElementStringRaw("Left", @"", System.Xml.XmlConvert.ToString((int)((int)o.Left)));
                base.WriteElementStringRaw("Top", @"", System.Xml.XmlConvert.ToString((int)((int)o.Top)));
                base.WriteElementStringRaw("Rows", @"", System.Xml.XmlConvert.ToString((int)((int)o.Rows)));
                base.WriteElementStringRaw("Visibility", @"", System.Xml.XmlConvert.ToString((bool)((bool)o.Visibility)));
                base.WriteElementString("ToolbarName", @"", ((string)o.ToolbarName));
                base.WriteElementStringRaw("Position", @"", System.Xml.XmlConvert.ToString((int)((int)o.Position)));
            }
            base.WriteEndElement(o);
        }
        
        private void Write3_Object(string n, string ns, object o, bool isNullable, bool needType) {
            if (o == null) {
                if (isNullable) WriteNullTagLiteral(n, ns);
                return;
            }
            if (!needType) {
                System.Type t = o.GetType();
                if ((object)(t) != (object)(typeof(object))) {
                    if ((object)(t) == (object)(typeof(dramevel.bi.et.analyzer.api.UserSettings))) {
                        Write1_UserSettings(n, ns, ((dramevel.bi.et.analyzer.api.UserSettings)(o)), true);
                        return;
                    }
                    if ((object)(t) == (object)(typeof(dramevel.bi.et.analyzer.api.QueryDescription))) {
                        Write4_QueryDescription(n, ns, ((dramevel.bi.et.analyzer.api.QueryDescription)(o)), true);
                        return;
                    }
                    if ((object)(t) == (object)(typeof(dramevel.bi.et.analyzer.api.ToolbarDescription))) {
                        Write2_ToolbarDescription(n, ns, ((dramevel.bi.et.analyzer.api.ToolbarDescription)(o)), true);
                        return;
                    }
                    if ((object)(t) == (object)(typeof(dramevel.bi.et.analyzer.api.ToolbarDescription[]))) {
                        Writer.WriteStartElement(n, ns);
                        WriteXsiType(@"ArrayOfToolbarDescription", @"");
                        dramevel.bi.et.analyzer.api.ToolbarDescription[] a4 = (dramevel.bi.et.analyzer.api.ToolbarDescription[])((dramevel.bi.et.analyzer.api.ToolbarDescription[])o);
                        if (a4 != null) {
                            for (int ia4 = 0; ia4 < ((dramevel.bi.et.analyzer.api.ToolbarDescription[])a4).Length; ia4++) {
                                Write2_ToolbarDescription("ToolbarDescription", @"", ((dramevel.bi.et.analyzer.api.ToolbarDescription[])a4)[ia4], false);
                            }
                        }
                        Writer.WriteEndElement();
                        return;
                    }
                    if ((object)(t) == (object)(typeof(dramevel.bi.et.analyzer.api.QueryType))) {
                        Writer.WriteStartElement(n, ns);
                        WriteXsiType(@"QueryType", @"");
                        Writer.WriteString(Write5_QueryType(((dramevel.bi.et.analyzer.api.QueryType)(o))));
                        Writer.WriteEndElement();
                        return;
                    }
                    if ((object)(t) == (object)(typeof(dramevel.bi.et.analyzer.api.QueryDescription[]))) {
                        Writer.WriteStartElement(n, ns);
                        WriteXsiType(@"ArrayOfQueryDescription", @"");
                        dramevel.bi.et.analyzer.api.QueryDescription[] a10 = (dramevel.bi.et.analyzer.api.QueryDescription[])((dramevel.bi.et.analyzer.api.QueryDescription[])o);
                        if (a10 != null) {
                            for (int ia10 = 0; ia10 < ((dramevel.bi.et.analyzer.api.QueryDescription[])a10).Length; ia10++) {
                                Write4_QueryDescription("QueryDescription", @"", ((dramevel.bi.et.analyzer.api.QueryDescription[])a10)[ia10], false);
                            }
                        }
                        Writer.WriteEndElement();
                        return;
                    }
                    WriteTypedPrimitive(n, ns, o, true);
                    return;
                }
            }
            base.WriteStartElement(n, ns, o);

            base.WriteEndElement(o);
        }
        
        private void Write4_QueryDescription(string n, string ns, dramevel.bi.et.analyzer.api.QueryDescription o, bool needType) {
            if (!needType) {
                System.Type t = o.GetType();
                if ((object)(t) != (object)(typeof(dramevel.bi.et.analyzer.api.QueryDescription))) {
                    throw base.CreateUnknownTypeException(o);
                }
            }
            base.WriteStartElement(n, ns, ((object)(o)));
            if (needType) WriteXsiType(@"QueryDescription", @"");
            {
                base.WriteElementString("QueryType", @"", Write5_QueryType(((dramevel.bi.et.analyzer.api.QueryType)o.QueryType)));
                base.WriteElementString("CompId", @"", ((string)o.CompId));
                base.WriteElementString("InfoCube", @"", ((string)o.InfoCube));
                base.WriteElementString("Text", @"", ((string)o.Text));
                base.WriteElementString("ViewName", @"", ((string)o.ViewName));
                base.WriteElementString("WorkbookId", @"", ((string)o.WorkbookId));
                base.WriteElementString("GenUniId", @"", ((string)o.GenUniId));
                base.WriteElementString("SystemID", @"", ((string)o.SystemID));
            }
            base.WriteEndElement(o);
        }
        
        private string Write5_QueryType(dramevel.bi.et.analyzer.api.QueryType v) {
            string s = null;
            switch (v) {
                case dramevel.bi.et.analyzer.api.QueryType.InfoProvider: s = @"InfoProvider"; break;
                case dramevel.bi.et.analyzer.api.QueryType.Query: s = @"Query"; break;
                case dramevel.bi.et.analyzer.api.QueryType.View: s = @"View"; break;
                case dramevel.bi.et.analyzer.api.QueryType.Workbook: s = @"Workbook"; break;
                default: s = ((long)(v)).ToString();
              break;
            }
            return s;
        }
        
        protected override void InitCallbacks() {
        }
        
        public void Write6_UserSettings(object o) {
            WriteStartDocument();
            if (o == null) {
                WriteEmptyTag("UserSettings", @"");
                return;
            }
            TopLevelElement();
            Write1_UserSettings("UserSettings", @"", ((dramevel.bi.et.analyzer.api.UserSettings)o), false);
        }
    }
}

#pragma warning restore 1591
