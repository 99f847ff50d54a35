/*
 * Collection of RSOBJS_S_NODES_RFC rows for RFC table parameters. The SAPTable base learns the row
 * class from GetElementType and gets fresh rows from CreateNewRow. Every other member forwards to
 * the untyped List and fixes the row type at compile time.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;

    [System.Serializable()]
    public class RSOBJS_T_NODES_RFC : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSOBJS_S_NODES_RFC);
        }

        public override object CreateNewRow()
        {
            return new RSOBJS_S_NODES_RFC();
        }

        /// <summary>
        /// An index outside 0 to Count - 1 makes List throw. The getter's cast expects each stored
        /// element to be an RSOBJS_S_NODES_RFC.
        /// </summary>
        public RSOBJS_S_NODES_RFC this[int index]
        {
            get
            {
                return ((RSOBJS_S_NODES_RFC)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSOBJS_S_NODES_RFC value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSOBJS_S_NODES_RFC value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSOBJS_S_NODES_RFC value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSOBJS_S_NODES_RFC value)
        {
            return List.Contains(value);
        }

        public void Remove(RSOBJS_S_NODES_RFC value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSOBJS_S_NODES_RFC[] array, int index)
        {
            ((ICollection)List).CopyTo(array, index);
        }
    }
}
