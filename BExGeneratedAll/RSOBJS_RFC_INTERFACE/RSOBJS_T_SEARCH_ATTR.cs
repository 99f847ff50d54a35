/*
 * Typed table of RSOBJS_S_SEARCH_ATTR rows for RFC calls. The SAPTable base asks GetElementType
 * which class its rows are and asks CreateNewRow for new empty rows. The rest of the members cast
 * to and from the base's untyped List.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;

    [System.Serializable()]
    public class RSOBJS_T_SEARCH_ATTR : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSOBJS_S_SEARCH_ATTR);
        }

        public override object CreateNewRow()
        {
            return new RSOBJS_S_SEARCH_ATTR();
        }

        public RSOBJS_S_SEARCH_ATTR this[int index]
        {
            get
            {
                return ((RSOBJS_S_SEARCH_ATTR)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSOBJS_S_SEARCH_ATTR value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSOBJS_S_SEARCH_ATTR value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSOBJS_S_SEARCH_ATTR value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSOBJS_S_SEARCH_ATTR value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Takes out only the first matching row, and does nothing when there is none, as
        /// IList.Remove does.
        /// </summary>
        public void Remove(RSOBJS_S_SEARCH_ATTR value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSOBJS_S_SEARCH_ATTR[] array, int index)
        {
            ((ICollection)List).CopyTo(array, index);
        }
    }
}
