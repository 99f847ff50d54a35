/*
 * Gives the SAP connector a typed table of W3HTML rows kept in the List inherited from SAPTable;
 * GetElementType and CreateNewRow name and build the row type, and the other members pass straight
 * through to List with W3HTML-typed parameters.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS
{
    /// <summary>
    /// <para>SAP Abap Table <b>W3HTML</b> as a Datatable for the SAP RFC Function <b>RRXW3_HMTL_PUT</b>.</para>
    /// </summary>
    [Serializable]
    public class RRXW3THTML : SAPTable
    {

        /// <returns>W3HTML</returns>
        public override Type GetElementType()
        {
            return typeof(W3HTML);
        }

        /// <returns>W3HTML</returns>
        public override object CreateNewRow()
        {
            // Builds a fresh, empty row on each call.
            return new W3HTML();
        }

        /// <returns>
        /// W3HTML
        /// </returns>
        public W3HTML this[int index]
        {
            get
            {
                // The cast throws InvalidCastException if List holds an entry of another type; a
                // null entry comes back as null.
                return ((W3HTML)List[index]);
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(W3HTML value)
        {
            // Returns the position List gave the new row.
            return List.Add(value);
        }

        public void Insert(int index, W3HTML value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(W3HTML value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(W3HTML value)
        {
            return List.Contains(value);
        }

        public void Remove(W3HTML value)
        {
            List.Remove(value);
        }

        public void CopyTo(W3HTML[] array, int index)
        {
            List.CopyTo(array, index);
        }
    }
}
