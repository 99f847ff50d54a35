/*
 * Typed collection over SAPTable for RFC tables whose rows are RSOBJS_S_NAME_VALUES_RFC. The two
 * overrides name and construct the row class the base needs. The remaining members forward to the
 * base List and add only the static row type to each call.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;

    [System.Serializable()]
    public class RSOBJS_T_NAME_VALUES_RFC : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSOBJS_S_NAME_VALUES_RFC);
        }

        public override object CreateNewRow()
        {
            return new RSOBJS_S_NAME_VALUES_RFC();
        }

        public RSOBJS_S_NAME_VALUES_RFC this[int index]
        {
            get
            {
                return ((RSOBJS_S_NAME_VALUES_RFC)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSOBJS_S_NAME_VALUES_RFC value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSOBJS_S_NAME_VALUES_RFC value)
        {
            List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when the row is not found, following the IList contract. Matching goes
        /// through the row's Equals.
        /// </summary>
        public int IndexOf(RSOBJS_S_NAME_VALUES_RFC value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSOBJS_S_NAME_VALUES_RFC value)
        {
            return List.Contains(value);
        }

        public void Remove(RSOBJS_S_NAME_VALUES_RFC value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// Goes through ICollection.CopyTo, which throws if the array from index onward cannot hold
        /// every row.
        /// </summary>
        public void CopyTo(RSOBJS_S_NAME_VALUES_RFC[] array, int index)
        {
            ((ICollection)List).CopyTo(array, index);
        }
    }
}
