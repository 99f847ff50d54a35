/*
 * Typed row collection for RFC tables whose rows are RSOBJS_S_DISP_VALUES_RFC. GetElementType and
 * CreateNewRow tell the SAPTable base which row class to build. The indexer and list methods wrap
 * the base's untyped List with that row type.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;

    [System.Serializable()]
    public class RSOBJS_T_DISP_VALUES_RFC : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSOBJS_S_DISP_VALUES_RFC);
        }

        public override object CreateNewRow()
        {
            return new RSOBJS_S_DISP_VALUES_RFC();
        }

        /// <summary>
        /// The getter casts the stored object. A row of another type placed in List by untyped code
        /// would throw InvalidCastException here.
        /// </summary>
        public RSOBJS_S_DISP_VALUES_RFC this[int index]
        {
            get
            {
                return ((RSOBJS_S_DISP_VALUES_RFC)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        /// <summary>
        /// Returns the position that IList.Add reports for the new row.
        /// </summary>
        public int Add(RSOBJS_S_DISP_VALUES_RFC value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSOBJS_S_DISP_VALUES_RFC value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSOBJS_S_DISP_VALUES_RFC value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSOBJS_S_DISP_VALUES_RFC value)
        {
            return List.Contains(value);
        }

        public void Remove(RSOBJS_S_DISP_VALUES_RFC value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSOBJS_S_DISP_VALUES_RFC[] array, int index)
        {
            ((ICollection)List).CopyTo(array, index);
        }
    }
}
