/*
 * Typed table of RSOS_S_SRCHATTR rows for RFC calls. GetElementType and CreateNewRow supply the
 * SAPTable base with the row class and with new empty rows. The other members forward to the base
 * List with that type fixed.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;

    [System.Serializable()]
    public class RSOS_T_SRCHATTR : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSOS_S_SRCHATTR);
        }

        public override object CreateNewRow()
        {
            return new RSOS_S_SRCHATTR();
        }

        public RSOS_S_SRCHATTR this[int index]
        {
            get
            {
                return ((RSOS_S_SRCHATTR)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        /// <summary>
        /// Returns the index at which the row was stored, as IList.Add reports it.
        /// </summary>
        public int Add(RSOS_S_SRCHATTR value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSOS_S_SRCHATTR value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSOS_S_SRCHATTR value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSOS_S_SRCHATTR value)
        {
            return List.Contains(value);
        }

        public void Remove(RSOS_S_SRCHATTR value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSOS_S_SRCHATTR[] array, int index)
        {
            ((ICollection)List).CopyTo(array, index);
        }
    }
}
