/*
 * Maps one fixed-width remote record onto a .NET object, so the SAP connector base class can carry
 * it in RFC calls and XmlSerializer can write or read it as XML. Each record field is a private
 * string behind a public property. The property's RfcFieldAttribute gives the remote name, type,
 * length and start offset in two layouts, the second using exactly twice every number of the
 * first. Its XmlElementAttribute gives the element name. The accessors hold no logic, and the
 * class totals of 844 and 1688 equal the end of the last field, INIVIEW_PRIO: 843 plus 1, then
 * doubled.
 */
namespace dramevel.bi.et.Communication.RZX0
{
    using System;
    using System.Xml.Serialization;
    using System.Xml.Schema;
    using SAP.Connector;
    
    
    /// <summary>
    ///Wrapper class for remote structure structure RSZ_X_ELTPROP
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName = "RSZ_X_ELTPROP", Length = 844, Length2 = 1688)]
    public class RSZ_X_ELTPROP : SAPStructure
    {
        
        /// <summary>
        /// Fields sit in the order of the remote record, each starting where the one before it
        /// ends. ELTUID takes offsets 0 to 24, so PARENT starts at 25. Adding, removing or resizing
        /// a field means recomputing every Offset after it, and the class Length of 844 too.
        /// </summary>
        private string _ELTUID;
        
        /// <summary>
        /// PARENT is one position longer than ELTUID: 26 at offset 25, so it ends at 51. In the
        /// doubled layout, 50 plus 52 gives 102, which is the Offset2 of NOMULTTXT.
        /// </summary>
        private string _PARENT;
        
        /// <summary>
        /// NOMULTTXT opens a run of six one-position CHAR fields at offsets 51 through 56, ending
        /// with NOZERO. Their Offset2 values climb by 2, from 102 to 112, because each takes 2
        /// positions in the doubled layout.
        /// </summary>
        private string _NOMULTTXT;
        
        /// <summary>
        /// SHOWFORMATS sits at 52. If two adjacent one-position fields are swapped in their
        /// attributes, every later offset stays the same, but each value lands in the other's place
        /// in the record. A layout check on total length alone would not catch that.
        /// </summary>
        private string _SHOWFORMATS;
        
        /// <summary>
        /// SUMPOSIT is at 53, and its Offset2 of 106 is 53 doubled. Every field keeps that pairing,
        /// so editing Offset without Offset2, or Length without Length2, leaves the two layouts out
        /// of step.
        /// </summary>
        private string _SUMPOSIT;
        
        /// <summary>
        /// NOSTYLES takes the single position at 54 (108 in the doubled layout).
        /// </summary>
        private string _NOSTYLES;
        
        /// <summary>
        /// SIGNPRSNT takes position 55 (110 doubled) and is followed directly by NOZERO at 56.
        /// </summary>
        private string _SIGNPRSNT;
        
        /// <summary>
        /// NOZERO ends the one-position run at 57. That is where KEYDATEFLAG starts, the first
        /// field declared as RFCTYPE_NUM rather than RFCTYPE_CHAR.
        /// </summary>
        private string _NOZERO;
        
        /// <summary>
        /// KEYDATEFLAG is declared RFCTYPE_NUM with length 1, yet it is held as a C# string like
        /// every other field here. Its property takes any text, so keeping it to one digit is left
        /// to the code that sets it.
        /// </summary>
        private string _KEYDATEFLAG;
        
        /// <summary>
        /// KEYDATE directly follows its one-position flag and is 60 positions long. 58 plus 60 ends
        /// at 118, where RFCSUPPORT starts; in the doubled layout, 116 plus 120 gives 236.
        /// </summary>
        private string _KEYDATE;
        
        /// <summary>
        /// RFCSUPPORT takes position 118 (236 doubled), between the 60-position KEYDATE and
        /// FLAT_LIST at 119.
        /// </summary>
        private string _RFCSUPPORT;
        
        /// <summary>
        /// FLAT_LIST's XML element name is spelled differently from the property name, exactly as
        /// written in its XmlElementAttribute. Every property with an underscore here does the
        /// same. Changing that string alters the XML written and expected by XmlSerializer, but
        /// leaves the RFC layout untouched.
        /// </summary>
        private string _FLAT_LIST;
        
        /// <summary>
        /// ZEROPRSNT is a one-digit NUM field at 120. Like KEYDATEFLAG, it sits just before a
        /// 60-position CHAR field, here ZEROSTRING.
        /// </summary>
        private string _ZEROPRSNT;
        
        /// <summary>
        /// ZEROSTRING starts at 121 and ends at 181, where DOKUURL begins. The doubled layout gives
        /// 242 plus 120, or 362.
        /// </summary>
        private string _ZEROSTRING;
        
        /// <summary>
        /// DOKUURL is a single CHAR position at 181 (362 doubled). Its 1-position length in the
        /// attribute is what the record layout reserves, whatever text a caller stores in the
        /// property.
        /// </summary>
        private string _DOKUURL;
        
        /// <summary>
        /// BORURL takes position 182 (364 doubled), right after DOKUURL.
        /// </summary>
        private string _BORURL;
        
        /// <summary>
        /// HIERROWS takes position 183. HIERCOLS follows at 184, and the pair of two-digit levels
        /// after them keeps the same rows-then-columns order.
        /// </summary>
        private string _HIERROWS;
        
        /// <summary>
        /// HIERCOLS takes position 184 (368 doubled). It is the last one-position field before the
        /// two NUM fields of length 2.
        /// </summary>
        private string _HIERCOLS;
        
        /// <summary>
        /// HIERROWSLEVEL is a two-digit NUM field at 185, ending at 187. The doubled layout gives
        /// 370 plus 4, which is 374, matching HIERCOLSLEVEL's Offset2.
        /// </summary>
        private string _HIERROWSLEVEL;
        
        /// <summary>
        /// HIERCOLSLEVEL runs from 187 to 189. A value such as "3" is stored as given, so padding
        /// it to two digits is not done by this class.
        /// </summary>
        private string _HIERCOLSLEVEL;
        
        /// <summary>
        /// CHAVL is 60 positions starting at 189, so it ends at 249. The doubled layout gives 378
        /// plus 120, which is 498.
        /// </summary>
        private string _CHAVL;
        
        /// <summary>
        /// NODE_IOBJNM is 30 positions at 249, ending at 279. Its doubled span is 498 plus 60,
        /// reaching 558, where CUMUL's Offset2 starts.
        /// </summary>
        private string _NODE_IOBJNM;
        
        /// <summary>
        /// CUMUL takes position 279 and starts a second run of one-position CHAR fields through
        /// IOBJPRSNT at 282.
        /// </summary>
        private string _CUMUL;
        
        /// <summary>
        /// PLEVEL takes position 280 (560 doubled). Later, STRMEM_PLEVEL at 474 carries a similar
        /// name at a different offset, and the two are separate fields in the record.
        /// </summary>
        private string _PLEVEL;
        
        /// <summary>
        /// NOSUMS takes position 281 (562 doubled).
        /// </summary>
        private string _NOSUMS;
        
        /// <summary>
        /// IOBJPRSNT takes position 282. MA_IOBJPRSNT at 559 is a separate field with a similar
        /// name, placed later in the record.
        /// </summary>
        private string _IOBJPRSNT;
        
        /// <summary>
        /// STRT_LVL is a two-digit NUM field from 283 to 285. In the doubled layout it runs from
        /// 566 to 570.
        /// </summary>
        private string _STRT_LVL;
        
        /// <summary>
        /// HRY_ACTIVE takes position 285 (570 doubled). It sits just before the HIENMFLAG and HIENM
        /// pair.
        /// </summary>
        private string _HRY_ACTIVE;
        
        /// <summary>
        /// HIENMFLAG is a one-digit NUM field at 286, placed directly before HIENM. The same
        /// flag-then-value order recurs for VERSION, DATETO, TCUR, TCURDATE, TUOM, ACTUALDATA and
        /// ADDNLS.
        /// </summary>
        private string _HIENMFLAG;
        
        /// <summary>
        /// HIENM is 30 positions from 287 to 317. Its doubled span is 574 plus 60, giving 634.
        /// </summary>
        private string _HIENM;
        
        /// <summary>
        /// HIETXTLG is 60 positions from 317 to 377. In the doubled layout it runs from 634 to 754,
        /// where VERSIONFLAG starts.
        /// </summary>
        private string _HIETXTLG;
        
        /// <summary>
        /// VERSIONFLAG is a one-digit NUM field at 377, paired by position with VERSION at 378.
        /// </summary>
        private string _VERSIONFLAG;
        
        /// <summary>
        /// VERSION is 25 positions from 378 to 403. The doubled layout gives 756 plus 50, or 806.
        /// </summary>
        private string _VERSION;
        
        /// <summary>
        /// DATETOFLAG is a one-digit NUM field at 403. It directly precedes DATETO, matching the
        /// flag-then-value order.
        /// </summary>
        private string _DATETOFLAG;
        
        /// <summary>
        /// DATETO is 25 positions from 404 to 429. Doubled, it runs from 808 to 858.
        /// </summary>
        private string _DATETO;
        
        /// <summary>
        /// NUM_SCALE is declared RFCTYPE_CHAR, not NUM, despite its name, and takes position 429.
        /// Its type comes from the attribute, not from the property name.
        /// </summary>
        private string _NUM_SCALE;
        
        /// <summary>
        /// NUM_PREC is also RFCTYPE_CHAR, at position 430 (860 doubled).
        /// </summary>
        private string _NUM_PREC;
        
        /// <summary>
        /// EMPHASIS takes position 431 (862 doubled).
        /// </summary>
        private string _EMPHASIS;
        
        /// <summary>
        /// TCURFLAG is a one-digit NUM field at 432 that precedes TCUR.
        /// </summary>
        private string _TCURFLAG;
        
        /// <summary>
        /// TCUR is 25 positions from 433 to 458. Doubled, 866 plus 50 gives 916, where CTTNM's
        /// Offset2 starts.
        /// </summary>
        private string _TCUR;
        
        /// <summary>
        /// CTTNM is 10 positions from 458 to 468, one of the 10-position CHAR fields alongside THJT
        /// and UOMNM.
        /// </summary>
        private string _CTTNM;
        
        /// <summary>
        /// SIGNINV takes position 468 and starts a run of four one-position CHAR fields up to
        /// STRMEM_CUMUL at 471.
        /// </summary>
        private string _SIGNINV;
        
        /// <summary>
        /// FORMULACOLLSN takes position 469 (938 doubled).
        /// </summary>
        private string _FORMULACOLLSN;
        
        /// <summary>
        /// HIDDEN takes position 470 (940 doubled). The property stores whatever text it gets, so
        /// no fixed set of values is enforced here.
        /// </summary>
        private string _HIDDEN;
        
        /// <summary>
        /// STRMEM_CUMUL takes position 471. It is the first of the STRMEM_ fields, which are spread
        /// across the record rather than kept together.
        /// </summary>
        private string _STRMEM_CUMUL;
        
        /// <summary>
        /// STRMEM_LAGGR is a two-digit NUM field from 472 to 474. Doubled, 944 plus 4 gives 948.
        /// </summary>
        private string _STRMEM_LAGGR;
        
        /// <summary>
        /// STRMEM_PLEVEL takes position 474 (948 doubled).
        /// </summary>
        private string _STRMEM_PLEVEL;
        
        /// <summary>
        /// NSUBR takes position 475 (950 doubled).
        /// </summary>
        private string _NSUBR;
        
        /// <summary>
        /// DRILLSTATE takes position 476. DRILLSTATE_EXEC, a separate field, sits much later at
        /// 692.
        /// </summary>
        private string _DRILLSTATE;
        
        /// <summary>
        /// S_TYP takes position 477 and opens a type, object, direction group: 1, then 30, then 1
        /// positions. HS_TYP, HS_OBJ and HS_DIR repeat that group right after it.
        /// </summary>
        private string _S_TYP;
        
        /// <summary>
        /// S_OBJ is 30 positions from 478 to 508. Doubled, 956 plus 60 gives 1016.
        /// </summary>
        private string _S_OBJ;
        
        /// <summary>
        /// S_DIR takes position 508, closing the S_ group. 477 plus 1, plus 30, plus 1 gives 509,
        /// where HS_TYP starts.
        /// </summary>
        private string _S_DIR;
        
        /// <summary>
        /// HS_TYP takes position 509, mirroring S_TYP exactly 32 positions later.
        /// </summary>
        private string _HS_TYP;
        
        /// <summary>
        /// HS_OBJ is 30 positions from 510 to 540. In the doubled layout it runs from 1020 to 1080.
        /// </summary>
        private string _HS_OBJ;
        
        /// <summary>
        /// HS_DIR takes position 540, ending the mirrored group at 541.
        /// </summary>
        private string _HS_DIR;
        
        /// <summary>
        /// SPOC takes position 541 and starts a run of one-position CHAR fields up to CONSTSEL at
        /// 545.
        /// </summary>
        private string _SPOC;
        
        /// <summary>
        /// HRY_NODE_POSIT takes position 542. Its XML element name carries two altered underscores,
        /// as spelled in its attribute.
        /// </summary>
        private string _HRY_NODE_POSIT;
        
        /// <summary>
        /// ALEAFNODSP takes position 543 (1086 doubled).
        /// </summary>
        private string _ALEAFNODSP;
        
        /// <summary>
        /// WEBQDENABLED takes position 544 (1088 doubled).
        /// </summary>
        private string _WEBQDENABLED;
        
        /// <summary>
        /// CONSTSEL takes position 545 (1090 doubled).
        /// </summary>
        private string _CONSTSEL;
        
        /// <summary>
        /// LAGGR_DIR is declared RFCTYPE_NUM with length 1 at 546, while S_DIR, HS_DIR and MA_S_DIR
        /// are CHAR.
        /// </summary>
        private string _LAGGR_DIR;
        
        /// <summary>
        /// STRMEM_NOZERO takes position 547. The unrelated NOZERO field sits at 56.
        /// </summary>
        private string _STRMEM_NOZERO;
        
        /// <summary>
        /// THJT is 10 positions from 548 to 558. Doubled, 1096 plus 20 gives 1116, where MA_ACTIVE
        /// starts.
        /// </summary>
        private string _THJT;
        
        /// <summary>
        /// MA_ACTIVE takes position 558 and begins the MA_ group that runs through MA_S_DIR at 601.
        /// MA_READ_MODE is a separate field much later, at 841.
        /// </summary>
        private string _MA_ACTIVE;
        
        /// <summary>
        /// MA_IOBJPRSNT takes position 559 (1118 doubled).
        /// </summary>
        private string _MA_IOBJPRSNT;
        
        /// <summary>
        /// MA_POSIT is the widest NUM field at 10 positions, from 560 to 570. As a string, it can
        /// hold leading zeros exactly as received or set.
        /// </summary>
        private string _MA_POSIT;
        
        /// <summary>
        /// MA_S_OBJ is 30 positions from 570 to 600. Unlike the S_ group, its type and direction
        /// fields come after the object rather than before it.
        /// </summary>
        private string _MA_S_OBJ;
        
        /// <summary>
        /// MA_S_TYP takes position 600 (1200 doubled), after MA_S_OBJ.
        /// </summary>
        private string _MA_S_TYP;
        
        /// <summary>
        /// MA_S_DIR takes position 601, ending the MA_ group at 602.
        /// </summary>
        private string _MA_S_DIR;
        
        /// <summary>
        /// INPUT_MODE takes position 602 (1204 doubled).
        /// </summary>
        private string _INPUT_MODE;
        
        /// <summary>
        /// TCURDATEFLAG is a one-digit NUM field at 603 that precedes TCURDATE.
        /// </summary>
        private string _TCURDATEFLAG;
        
        /// <summary>
        /// TCURDATE is 25 positions from 604 to 629. Doubled, 1208 plus 50 gives 1258.
        /// </summary>
        private string _TCURDATE;
        
        /// <summary>
        /// UOMNM is 10 positions from 629 to 639, directly before the TUOMFLAG and TUOM pair.
        /// </summary>
        private string _UOMNM;
        
        /// <summary>
        /// TUOMFLAG is a one-digit NUM field at 639 (1278 doubled).
        /// </summary>
        private string _TUOMFLAG;
        
        /// <summary>
        /// TUOM is 25 positions from 640 to 665. Doubled, 1280 plus 50 gives 1330, the Offset2 of
        /// IS_EMPTY.
        /// </summary>
        private string _TUOM;
        
        /// <summary>
        /// IS_EMPTY is at offset 665 with length 1; the fields after it start at 666.
        /// </summary>
        private string _IS_EMPTY;
        
        /// <summary>
        /// STRMEM_DIS takes position 666 (1332 doubled) and precedes its 25-position companion
        /// STRMEM_DISREF.
        /// </summary>
        private string _STRMEM_DIS;
        
        /// <summary>
        /// STRMEM_DISREF is 25 positions from 667 to 692. Doubled, it runs from 1334 to 1384.
        /// </summary>
        private string _STRMEM_DISREF;
        
        /// <summary>
        /// DRILLSTATE_EXEC takes position 692 (1384 doubled).
        /// </summary>
        private string _DRILLSTATE_EXEC;
        
        /// <summary>
        /// SWITCHID is 25 positions from 693 to 718. Doubled, 1386 plus 50 gives 1436.
        /// </summary>
        private string _SWITCHID;
        
        /// <summary>
        /// PROPVERS takes position 718 (1436 doubled).
        /// </summary>
        private string _PROPVERS;
        
        /// <summary>
        /// ACTUALDATAFLAG is a one-digit NUM field at 719 that precedes the 60-position ACTUALDATA.
        /// </summary>
        private string _ACTUALDATAFLAG;
        
        /// <summary>
        /// ACTUALDATA is 60 positions from 720 to 780. Doubled, 1440 plus 120 gives 1560.
        /// </summary>
        private string _ACTUALDATA;
        
        /// <summary>
        /// ADDNLSFLAG is a one-digit NUM field at 780 (1560 doubled).
        /// </summary>
        private string _ADDNLSFLAG;
        
        /// <summary>
        /// ADDNLS is 60 positions from 781 to 841. Doubled, 1562 plus 120 gives 1682.
        /// </summary>
        private string _ADDNLS;
        
        /// <summary>
        /// MA_READ_MODE takes position 841, among the last three one-position fields of the record.
        /// </summary>
        private string _MA_READ_MODE;
        
        /// <summary>
        /// HIER_DIS takes position 842 (1684 doubled).
        /// </summary>
        private string _HIER_DIS;
        
        /// <summary>
        /// INIVIEW_PRIO takes position 843 and is the last field of the record. 843 plus 1 gives
        /// the class Length of 844, and 1686 plus 2 gives Length2, 1688. A field added after it
        /// must raise both totals.
        /// </summary>
        private string _INIVIEW_PRIO;
        
        /// <summary>
        ///Attribute wrapper for structure field ELTUID
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ELTUID")]
        [RfcFieldAttribute(AbapName = "ELTUID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
        public string ELTUID
        {
            // The getter returns the stored reference as it is. It does not trim the blanks a
            // fixed-width CHAR field may carry, and this class gives the field no starting value
            // of its own.
            get
            {
                return this._ELTUID;
            }
            // The setter applies no checks, even though the attribute reserves exactly 25
            // positions for ELTUID.
            set
            {
                // The value is kept exactly as given. This class does not cut a longer string, pad
                // a shorter one, or reject null.
                this._ELTUID = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field PARENT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PARENT")]
        [RfcFieldAttribute(AbapName = "PARENT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 26, Length2 = 52, Offset = 25, Offset2 = 50)]
        public string PARENT
        {
            get
            {
                return this._PARENT;
            }
            set
            {
                this._PARENT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NOMULTTXT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NOMULTTXT")]
        [RfcFieldAttribute(AbapName = "NOMULTTXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 51, Offset2 = 102)]
        public string NOMULTTXT
        {
            get
            {
                return this._NOMULTTXT;
            }
            set
            {
                this._NOMULTTXT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field SHOWFORMATS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SHOWFORMATS")]
        [RfcFieldAttribute(AbapName = "SHOWFORMATS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 52, Offset2 = 104)]
        public string SHOWFORMATS
        {
            get
            {
                return this._SHOWFORMATS;
            }
            set
            {
                this._SHOWFORMATS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field SUMPOSIT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SUMPOSIT")]
        [RfcFieldAttribute(AbapName = "SUMPOSIT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 53, Offset2 = 106)]
        public string SUMPOSIT
        {
            get
            {
                return this._SUMPOSIT;
            }
            set
            {
                this._SUMPOSIT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NOSTYLES
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NOSTYLES")]
        [RfcFieldAttribute(AbapName = "NOSTYLES", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 54, Offset2 = 108)]
        public string NOSTYLES
        {
            get
            {
                return this._NOSTYLES;
            }
            set
            {
                this._NOSTYLES = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field SIGNPRSNT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SIGNPRSNT")]
        [RfcFieldAttribute(AbapName = "SIGNPRSNT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 55, Offset2 = 110)]
        public string SIGNPRSNT
        {
            get
            {
                return this._SIGNPRSNT;
            }
            set
            {
                this._SIGNPRSNT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NOZERO
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NOZERO")]
        [RfcFieldAttribute(AbapName = "NOZERO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 56, Offset2 = 112)]
        public string NOZERO
        {
            get
            {
                return this._NOZERO;
            }
            set
            {
                this._NOZERO = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field KEYDATEFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("KEYDATEFLAG")]
        [RfcFieldAttribute(AbapName = "KEYDATEFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 57, Offset2 = 114)]
        public string KEYDATEFLAG
        {
            get
            {
                return this._KEYDATEFLAG;
            }
            set
            {
                this._KEYDATEFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field KEYDATE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("KEYDATE")]
        [RfcFieldAttribute(AbapName = "KEYDATE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 58, Offset2 = 116)]
        public string KEYDATE
        {
            // The getter returns KEYDATE untouched, so a caller reading a 60-position field may
            // see trailing blanks that need trimming before comparison.
            get
            {
                return this._KEYDATE;
            }
            set
            {
                this._KEYDATE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field RFCSUPPORT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("RFCSUPPORT")]
        [RfcFieldAttribute(AbapName = "RFCSUPPORT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 118, Offset2 = 236)]
        public string RFCSUPPORT
        {
            get
            {
                return this._RFCSUPPORT;
            }
            set
            {
                this._RFCSUPPORT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field FLAT_LIST
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fLIST")]
        [RfcFieldAttribute(AbapName = "FLAT_LIST", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 119, Offset2 = 238)]
        public string FLAT_LIST
        {
            get
            {
                return this._FLAT_LIST;
            }
            set
            {
                this._FLAT_LIST = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field ZEROPRSNT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ZEROPRSNT")]
        [RfcFieldAttribute(AbapName = "ZEROPRSNT", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 120, Offset2 = 240)]
        public string ZEROPRSNT
        {
            get
            {
                return this._ZEROPRSNT;
            }
            set
            {
                this._ZEROPRSNT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field ZEROSTRING
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ZEROSTRING")]
        [RfcFieldAttribute(AbapName = "ZEROSTRING", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 121, Offset2 = 242)]
        public string ZEROSTRING
        {
            get
            {
                return this._ZEROSTRING;
            }
            set
            {
                this._ZEROSTRING = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field DOKUURL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DOKUURL")]
        [RfcFieldAttribute(AbapName = "DOKUURL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 181, Offset2 = 362)]
        public string DOKUURL
        {
            get
            {
                return this._DOKUURL;
            }
            set
            {
                this._DOKUURL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field BORURL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("BORURL")]
        [RfcFieldAttribute(AbapName = "BORURL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 182, Offset2 = 364)]
        public string BORURL
        {
            get
            {
                return this._BORURL;
            }
            set
            {
                this._BORURL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIERROWS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIERROWS")]
        [RfcFieldAttribute(AbapName = "HIERROWS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 183, Offset2 = 366)]
        public string HIERROWS
        {
            get
            {
                return this._HIERROWS;
            }
            set
            {
                this._HIERROWS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIERCOLS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIERCOLS")]
        [RfcFieldAttribute(AbapName = "HIERCOLS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 184, Offset2 = 368)]
        public string HIERCOLS
        {
            get
            {
                return this._HIERCOLS;
            }
            set
            {
                this._HIERCOLS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIERROWSLEVEL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIERROWSLEVEL")]
        [RfcFieldAttribute(AbapName = "HIERROWSLEVEL", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 185, Offset2 = 370)]
        public string HIERROWSLEVEL
        {
            get
            {
                return this._HIERROWSLEVEL;
            }
            set
            {
                this._HIERROWSLEVEL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIERCOLSLEVEL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIERCOLSLEVEL")]
        [RfcFieldAttribute(AbapName = "HIERCOLSLEVEL", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 187, Offset2 = 374)]
        public string HIERCOLSLEVEL
        {
            get
            {
                return this._HIERCOLSLEVEL;
            }
            set
            {
                this._HIERCOLSLEVEL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field CHAVL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHAVL")]
        [RfcFieldAttribute(AbapName = "CHAVL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 189, Offset2 = 378)]
        public string CHAVL
        {
            get
            {
                return this._CHAVL;
            }
            set
            {
                this._CHAVL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NODE_IOBJNM
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NODE_--5fIOBJNM")]
        [RfcFieldAttribute(AbapName = "NODE_IOBJNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 249, Offset2 = 498)]
        public string NODE_IOBJNM
        {
            get
            {
                return this._NODE_IOBJNM;
            }
            set
            {
                this._NODE_IOBJNM = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field CUMUL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CUMUL")]
        [RfcFieldAttribute(AbapName = "CUMUL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 279, Offset2 = 558)]
        public string CUMUL
        {
            get
            {
                return this._CUMUL;
            }
            set
            {
                this._CUMUL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field PLEVEL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PLEVEL")]
        [RfcFieldAttribute(AbapName = "PLEVEL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 280, Offset2 = 560)]
        public string PLEVEL
        {
            get
            {
                return this._PLEVEL;
            }
            set
            {
                this._PLEVEL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NOSUMS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NOSUMS")]
        [RfcFieldAttribute(AbapName = "NOSUMS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 281, Offset2 = 562)]
        public string NOSUMS
        {
            get
            {
                return this._NOSUMS;
            }
            set
            {
                this._NOSUMS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field IOBJPRSNT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IOBJPRSNT")]
        [RfcFieldAttribute(AbapName = "IOBJPRSNT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 282, Offset2 = 564)]
        public string IOBJPRSNT
        {
            get
            {
                return this._IOBJPRSNT;
            }
            set
            {
                this._IOBJPRSNT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field STRT_LVL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRT_--5fLVL")]
        [RfcFieldAttribute(AbapName = "STRT_LVL", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 283, Offset2 = 566)]
        public string STRT_LVL
        {
            get
            {
                return this._STRT_LVL;
            }
            set
            {
                this._STRT_LVL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HRY_ACTIVE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HRY_--5fACTIVE")]
        [RfcFieldAttribute(AbapName = "HRY_ACTIVE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 285, Offset2 = 570)]
        public string HRY_ACTIVE
        {
            get
            {
                return this._HRY_ACTIVE;
            }
            set
            {
                this._HRY_ACTIVE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIENMFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIENMFLAG")]
        [RfcFieldAttribute(AbapName = "HIENMFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 286, Offset2 = 572)]
        public string HIENMFLAG
        {
            get
            {
                return this._HIENMFLAG;
            }
            set
            {
                this._HIENMFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIENM
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIENM")]
        [RfcFieldAttribute(AbapName = "HIENM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 287, Offset2 = 574)]
        public string HIENM
        {
            get
            {
                return this._HIENM;
            }
            set
            {
                this._HIENM = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIETXTLG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIETXTLG")]
        [RfcFieldAttribute(AbapName = "HIETXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 317, Offset2 = 634)]
        public string HIETXTLG
        {
            get
            {
                return this._HIETXTLG;
            }
            set
            {
                this._HIETXTLG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field VERSIONFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("VERSIONFLAG")]
        [RfcFieldAttribute(AbapName = "VERSIONFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 377, Offset2 = 754)]
        public string VERSIONFLAG
        {
            get
            {
                return this._VERSIONFLAG;
            }
            set
            {
                this._VERSIONFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field VERSION
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("VERSION")]
        [RfcFieldAttribute(AbapName = "VERSION", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 378, Offset2 = 756)]
        public string VERSION
        {
            get
            {
                return this._VERSION;
            }
            set
            {
                this._VERSION = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field DATETOFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DATETOFLAG")]
        [RfcFieldAttribute(AbapName = "DATETOFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 403, Offset2 = 806)]
        public string DATETOFLAG
        {
            get
            {
                return this._DATETOFLAG;
            }
            set
            {
                this._DATETOFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field DATETO
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DATETO")]
        [RfcFieldAttribute(AbapName = "DATETO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 404, Offset2 = 808)]
        public string DATETO
        {
            get
            {
                return this._DATETO;
            }
            set
            {
                this._DATETO = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NUM_SCALE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NUM_--5fSCALE")]
        [RfcFieldAttribute(AbapName = "NUM_SCALE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 429, Offset2 = 858)]
        public string NUM_SCALE
        {
            get
            {
                return this._NUM_SCALE;
            }
            set
            {
                this._NUM_SCALE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NUM_PREC
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NUM_--5fPREC")]
        [RfcFieldAttribute(AbapName = "NUM_PREC", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 430, Offset2 = 860)]
        public string NUM_PREC
        {
            get
            {
                return this._NUM_PREC;
            }
            set
            {
                this._NUM_PREC = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field EMPHASIS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("EMPHASIS")]
        [RfcFieldAttribute(AbapName = "EMPHASIS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 431, Offset2 = 862)]
        public string EMPHASIS
        {
            get
            {
                return this._EMPHASIS;
            }
            set
            {
                this._EMPHASIS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field TCURFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TCURFLAG")]
        [RfcFieldAttribute(AbapName = "TCURFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 432, Offset2 = 864)]
        public string TCURFLAG
        {
            get
            {
                return this._TCURFLAG;
            }
            set
            {
                this._TCURFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field TCUR
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TCUR")]
        [RfcFieldAttribute(AbapName = "TCUR", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 433, Offset2 = 866)]
        public string TCUR
        {
            get
            {
                return this._TCUR;
            }
            set
            {
                this._TCUR = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field CTTNM
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CTTNM")]
        [RfcFieldAttribute(AbapName = "CTTNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 458, Offset2 = 916)]
        public string CTTNM
        {
            get
            {
                return this._CTTNM;
            }
            set
            {
                this._CTTNM = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field SIGNINV
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SIGNINV")]
        [RfcFieldAttribute(AbapName = "SIGNINV", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 468, Offset2 = 936)]
        public string SIGNINV
        {
            get
            {
                return this._SIGNINV;
            }
            set
            {
                this._SIGNINV = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field FORMULACOLLSN
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FORMULACOLLSN")]
        [RfcFieldAttribute(AbapName = "FORMULACOLLSN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 469, Offset2 = 938)]
        public string FORMULACOLLSN
        {
            get
            {
                return this._FORMULACOLLSN;
            }
            set
            {
                this._FORMULACOLLSN = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIDDEN
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIDDEN")]
        [RfcFieldAttribute(AbapName = "HIDDEN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 470, Offset2 = 940)]
        public string HIDDEN
        {
            get
            {
                return this._HIDDEN;
            }
            set
            {
                this._HIDDEN = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field STRMEM_CUMUL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRMEM_--5fCUMUL")]
        [RfcFieldAttribute(AbapName = "STRMEM_CUMUL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 471, Offset2 = 942)]
        public string STRMEM_CUMUL
        {
            get
            {
                return this._STRMEM_CUMUL;
            }
            set
            {
                this._STRMEM_CUMUL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field STRMEM_LAGGR
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRMEM_--5fLAGGR")]
        [RfcFieldAttribute(AbapName = "STRMEM_LAGGR", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 472, Offset2 = 944)]
        public string STRMEM_LAGGR
        {
            get
            {
                return this._STRMEM_LAGGR;
            }
            set
            {
                this._STRMEM_LAGGR = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field STRMEM_PLEVEL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRMEM_--5fPLEVEL")]
        [RfcFieldAttribute(AbapName = "STRMEM_PLEVEL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 474, Offset2 = 948)]
        public string STRMEM_PLEVEL
        {
            get
            {
                return this._STRMEM_PLEVEL;
            }
            set
            {
                this._STRMEM_PLEVEL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field NSUBR
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NSUBR")]
        [RfcFieldAttribute(AbapName = "NSUBR", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 475, Offset2 = 950)]
        public string NSUBR
        {
            get
            {
                return this._NSUBR;
            }
            set
            {
                this._NSUBR = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field DRILLSTATE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DRILLSTATE")]
        [RfcFieldAttribute(AbapName = "DRILLSTATE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 476, Offset2 = 952)]
        public string DRILLSTATE
        {
            get
            {
                return this._DRILLSTATE;
            }
            set
            {
                this._DRILLSTATE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field S_TYP
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("S_--5fTYP")]
        [RfcFieldAttribute(AbapName = "S_TYP", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 477, Offset2 = 954)]
        public string S_TYP
        {
            get
            {
                return this._S_TYP;
            }
            set
            {
                this._S_TYP = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field S_OBJ
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("S_--5fOBJ")]
        [RfcFieldAttribute(AbapName = "S_OBJ", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 478, Offset2 = 956)]
        public string S_OBJ
        {
            get
            {
                return this._S_OBJ;
            }
            set
            {
                this._S_OBJ = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field S_DIR
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("S_--5fDIR")]
        [RfcFieldAttribute(AbapName = "S_DIR", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 508, Offset2 = 1016)]
        public string S_DIR
        {
            get
            {
                return this._S_DIR;
            }
            set
            {
                this._S_DIR = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HS_TYP
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fTYP")]
        [RfcFieldAttribute(AbapName = "HS_TYP", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 509, Offset2 = 1018)]
        public string HS_TYP
        {
            get
            {
                return this._HS_TYP;
            }
            set
            {
                this._HS_TYP = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HS_OBJ
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fOBJ")]
        [RfcFieldAttribute(AbapName = "HS_OBJ", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 510, Offset2 = 1020)]
        public string HS_OBJ
        {
            get
            {
                return this._HS_OBJ;
            }
            set
            {
                this._HS_OBJ = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HS_DIR
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fDIR")]
        [RfcFieldAttribute(AbapName = "HS_DIR", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 540, Offset2 = 1080)]
        public string HS_DIR
        {
            get
            {
                return this._HS_DIR;
            }
            set
            {
                this._HS_DIR = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field SPOC
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SPOC")]
        [RfcFieldAttribute(AbapName = "SPOC", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 541, Offset2 = 1082)]
        public string SPOC
        {
            get
            {
                return this._SPOC;
            }
            set
            {
                this._SPOC = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HRY_NODE_POSIT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HRY_--5fNODE_--5fPOSIT")]
        [RfcFieldAttribute(AbapName = "HRY_NODE_POSIT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 542, Offset2 = 1084)]
        public string HRY_NODE_POSIT
        {
            get
            {
                return this._HRY_NODE_POSIT;
            }
            set
            {
                this._HRY_NODE_POSIT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field ALEAFNODSP
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ALEAFNODSP")]
        [RfcFieldAttribute(AbapName = "ALEAFNODSP", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 543, Offset2 = 1086)]
        public string ALEAFNODSP
        {
            get
            {
                return this._ALEAFNODSP;
            }
            set
            {
                this._ALEAFNODSP = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field WEBQDENABLED
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("WEBQDENABLED")]
        [RfcFieldAttribute(AbapName = "WEBQDENABLED", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 544, Offset2 = 1088)]
        public string WEBQDENABLED
        {
            get
            {
                return this._WEBQDENABLED;
            }
            set
            {
                this._WEBQDENABLED = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field CONSTSEL
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CONSTSEL")]
        [RfcFieldAttribute(AbapName = "CONSTSEL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 545, Offset2 = 1090)]
        public string CONSTSEL
        {
            get
            {
                return this._CONSTSEL;
            }
            set
            {
                this._CONSTSEL = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field LAGGR_DIR
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LAGGR_--5fDIR")]
        [RfcFieldAttribute(AbapName = "LAGGR_DIR", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 546, Offset2 = 1092)]
        public string LAGGR_DIR
        {
            get
            {
                return this._LAGGR_DIR;
            }
            set
            {
                this._LAGGR_DIR = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field STRMEM_NOZERO
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRMEM_--5fNOZERO")]
        [RfcFieldAttribute(AbapName = "STRMEM_NOZERO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 547, Offset2 = 1094)]
        public string STRMEM_NOZERO
        {
            get
            {
                return this._STRMEM_NOZERO;
            }
            set
            {
                this._STRMEM_NOZERO = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field THJT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("THJT")]
        [RfcFieldAttribute(AbapName = "THJT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 548, Offset2 = 1096)]
        public string THJT
        {
            get
            {
                return this._THJT;
            }
            set
            {
                this._THJT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field MA_ACTIVE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fACTIVE")]
        [RfcFieldAttribute(AbapName = "MA_ACTIVE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 558, Offset2 = 1116)]
        public string MA_ACTIVE
        {
            get
            {
                return this._MA_ACTIVE;
            }
            set
            {
                this._MA_ACTIVE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field MA_IOBJPRSNT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fIOBJPRSNT")]
        [RfcFieldAttribute(AbapName = "MA_IOBJPRSNT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 559, Offset2 = 1118)]
        public string MA_IOBJPRSNT
        {
            get
            {
                return this._MA_IOBJPRSNT;
            }
            set
            {
                this._MA_IOBJPRSNT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field MA_POSIT
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fPOSIT")]
        [RfcFieldAttribute(AbapName = "MA_POSIT", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 10, Length2 = 20, Offset = 560, Offset2 = 1120)]
        public string MA_POSIT
        {
            // The getter returns MA_POSIT as text, so a caller needing a number must parse it,
            // including the case where it holds null or blanks.
            get
            {
                return this._MA_POSIT;
            }
            // The setter accepts any string for this NUM field. Non-digit text or more than 10
            // characters is not caught here.
            set
            {
                this._MA_POSIT = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field MA_S_OBJ
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fS_--5fOBJ")]
        [RfcFieldAttribute(AbapName = "MA_S_OBJ", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 570, Offset2 = 1140)]
        public string MA_S_OBJ
        {
            get
            {
                return this._MA_S_OBJ;
            }
            set
            {
                this._MA_S_OBJ = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field MA_S_TYP
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fS_--5fTYP")]
        [RfcFieldAttribute(AbapName = "MA_S_TYP", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 600, Offset2 = 1200)]
        public string MA_S_TYP
        {
            get
            {
                return this._MA_S_TYP;
            }
            set
            {
                this._MA_S_TYP = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field MA_S_DIR
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fS_--5fDIR")]
        [RfcFieldAttribute(AbapName = "MA_S_DIR", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 601, Offset2 = 1202)]
        public string MA_S_DIR
        {
            get
            {
                return this._MA_S_DIR;
            }
            set
            {
                this._MA_S_DIR = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field INPUT_MODE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("INPUT_--5fMODE")]
        [RfcFieldAttribute(AbapName = "INPUT_MODE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 602, Offset2 = 1204)]
        public string INPUT_MODE
        {
            get
            {
                return this._INPUT_MODE;
            }
            set
            {
                this._INPUT_MODE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field TCURDATEFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TCURDATEFLAG")]
        [RfcFieldAttribute(AbapName = "TCURDATEFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 603, Offset2 = 1206)]
        public string TCURDATEFLAG
        {
            get
            {
                return this._TCURDATEFLAG;
            }
            set
            {
                this._TCURDATEFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field TCURDATE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TCURDATE")]
        [RfcFieldAttribute(AbapName = "TCURDATE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 604, Offset2 = 1208)]
        public string TCURDATE
        {
            get
            {
                return this._TCURDATE;
            }
            set
            {
                this._TCURDATE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field UOMNM
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("UOMNM")]
        [RfcFieldAttribute(AbapName = "UOMNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 629, Offset2 = 1258)]
        public string UOMNM
        {
            get
            {
                return this._UOMNM;
            }
            set
            {
                this._UOMNM = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field TUOMFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TUOMFLAG")]
        [RfcFieldAttribute(AbapName = "TUOMFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 639, Offset2 = 1278)]
        public string TUOMFLAG
        {
            get
            {
                return this._TUOMFLAG;
            }
            set
            {
                this._TUOMFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field TUOM
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TUOM")]
        [RfcFieldAttribute(AbapName = "TUOM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 640, Offset2 = 1280)]
        public string TUOM
        {
            get
            {
                return this._TUOM;
            }
            set
            {
                this._TUOM = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field IS_EMPTY
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IS_--5fEMPTY")]
        [RfcFieldAttribute(AbapName = "IS_EMPTY", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 665, Offset2 = 1330)]
        public string IS_EMPTY
        {
            get
            {
                return this._IS_EMPTY;
            }
            set
            {
                this._IS_EMPTY = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field STRMEM_DIS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRMEM_--5fDIS")]
        [RfcFieldAttribute(AbapName = "STRMEM_DIS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 666, Offset2 = 1332)]
        public string STRMEM_DIS
        {
            get
            {
                return this._STRMEM_DIS;
            }
            set
            {
                this._STRMEM_DIS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field STRMEM_DISREF
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRMEM_--5fDISREF")]
        [RfcFieldAttribute(AbapName = "STRMEM_DISREF", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 667, Offset2 = 1334)]
        public string STRMEM_DISREF
        {
            get
            {
                return this._STRMEM_DISREF;
            }
            set
            {
                this._STRMEM_DISREF = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field DRILLSTATE_EXEC
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DRILLSTATE_--5fEXEC")]
        [RfcFieldAttribute(AbapName = "DRILLSTATE_EXEC", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 692, Offset2 = 1384)]
        public string DRILLSTATE_EXEC
        {
            get
            {
                return this._DRILLSTATE_EXEC;
            }
            set
            {
                this._DRILLSTATE_EXEC = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field SWITCHID
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SWITCHID")]
        [RfcFieldAttribute(AbapName = "SWITCHID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 693, Offset2 = 1386)]
        public string SWITCHID
        {
            get
            {
                return this._SWITCHID;
            }
            set
            {
                this._SWITCHID = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field PROPVERS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PROPVERS")]
        [RfcFieldAttribute(AbapName = "PROPVERS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 718, Offset2 = 1436)]
        public string PROPVERS
        {
            get
            {
                return this._PROPVERS;
            }
            set
            {
                this._PROPVERS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field ACTUALDATAFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ACTUALDATAFLAG")]
        [RfcFieldAttribute(AbapName = "ACTUALDATAFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 719, Offset2 = 1438)]
        public string ACTUALDATAFLAG
        {
            get
            {
                return this._ACTUALDATAFLAG;
            }
            set
            {
                this._ACTUALDATAFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field ACTUALDATA
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ACTUALDATA")]
        [RfcFieldAttribute(AbapName = "ACTUALDATA", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 720, Offset2 = 1440)]
        public string ACTUALDATA
        {
            get
            {
                return this._ACTUALDATA;
            }
            set
            {
                this._ACTUALDATA = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field ADDNLSFLAG
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ADDNLSFLAG")]
        [RfcFieldAttribute(AbapName = "ADDNLSFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 780, Offset2 = 1560)]
        public string ADDNLSFLAG
        {
            get
            {
                return this._ADDNLSFLAG;
            }
            set
            {
                this._ADDNLSFLAG = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field ADDNLS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ADDNLS")]
        [RfcFieldAttribute(AbapName = "ADDNLS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 781, Offset2 = 1562)]
        public string ADDNLS
        {
            get
            {
                return this._ADDNLS;
            }
            set
            {
                this._ADDNLS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field MA_READ_MODE
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fREAD_--5fMODE")]
        [RfcFieldAttribute(AbapName = "MA_READ_MODE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 841, Offset2 = 1682)]
        public string MA_READ_MODE
        {
            get
            {
                return this._MA_READ_MODE;
            }
            set
            {
                this._MA_READ_MODE = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field HIER_DIS
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIER_--5fDIS")]
        [RfcFieldAttribute(AbapName = "HIER_DIS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 842, Offset2 = 1684)]
        public string HIER_DIS
        {
            get
            {
                return this._HIER_DIS;
            }
            set
            {
                this._HIER_DIS = value;
            }
        }
        
        /// <summary>
        ///Attribute wrapper for structure field INIVIEW_PRIO
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("INIVIEW_--5fPRIO")]
        [RfcFieldAttribute(AbapName = "INIVIEW_PRIO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 843, Offset2 = 1686)]
        public string INIVIEW_PRIO
        {
            // The getter returns INIVIEW_PRIO unchanged, like every other accessor in the class.
            get
            {
                return this._INIVIEW_PRIO;
            }
            // The setter stores the value without touching the class totals. Those totals come
            // only from the attributes, so changes to field data never move the record layout.
            set
            {
                // The value is stored as given. Keeping it to the one position reserved at offset
                // 843 is left to the caller.
                this._INIVIEW_PRIO = value;
            }
        }
    }
}
