/*
 * Holds rows of RSOBJS_S_NODE_PROPERTIES for an RFC table parameter. The two overrides let the
 * SAPTable base create and type its rows. The other members are thin typed wrappers that pass
 * straight to the base List.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;

    [System.Serializable()]
    public class RSOBJS_T_NODE_PROPERTIES : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSOBJS_S_NODE_PROPERTIES);
        }

        public override object CreateNewRow()
        {
            return new RSOBJS_S_NODE_PROPERTIES();
        }

        public RSOBJS_S_NODE_PROPERTIES this[int index]
        {
            get
            {
                return ((RSOBJS_S_NODE_PROPERTIES)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSOBJS_S_NODE_PROPERTIES value)
        {
            return List.Add(value);
        }

        /// <summary>
        /// Insert shifts the row at index and all rows after it up by one. Index may equal Count,
        /// which appends the row.
        /// </summary>
        public void Insert(int index, RSOBJS_S_NODE_PROPERTIES value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSOBJS_S_NODE_PROPERTIES value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSOBJS_S_NODE_PROPERTIES value)
        {
            return List.Contains(value);
        }

        public void Remove(RSOBJS_S_NODE_PROPERTIES value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSOBJS_S_NODE_PROPERTIES[] array, int index)
        {
            ((ICollection)List).CopyTo(array, index);
        }
    }
}
