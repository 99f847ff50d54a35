/*
 * Typed table of RSOBJS_S_WHERE_USED_LIST rows, the form in which RFC table parameters of that row
 * type are handled. The overrides give SAPTable the row class and a way to create empty rows.
 * Typed members around the base List keep callers from adding rows of another type through this
 * class.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;

    [System.Serializable()]
    public class RSOBJS_T_WHERE_USED_LIST : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSOBJS_S_WHERE_USED_LIST);
        }

        public override object CreateNewRow()
        {
            return new RSOBJS_S_WHERE_USED_LIST();
        }

        public RSOBJS_S_WHERE_USED_LIST this[int index]
        {
            get
            {
                return ((RSOBJS_S_WHERE_USED_LIST)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSOBJS_S_WHERE_USED_LIST value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSOBJS_S_WHERE_USED_LIST value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSOBJS_S_WHERE_USED_LIST value)
        {
            return List.IndexOf(value);
        }

        /// <summary>
        /// Reports whether List holds a row equal to value under that row's Equals.
        /// </summary>
        public bool Contains(RSOBJS_S_WHERE_USED_LIST value)
        {
            return List.Contains(value);
        }

        public void Remove(RSOBJS_S_WHERE_USED_LIST value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSOBJS_S_WHERE_USED_LIST[] array, int index)
        {
            ((ICollection)List).CopyTo(array, index);
        }
    }
}
