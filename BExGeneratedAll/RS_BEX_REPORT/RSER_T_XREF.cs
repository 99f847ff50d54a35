/*
 * A typed SAPTable whose rows are RSERERPTXREF objects, built on the same pattern as
 * BICS_PROV_T_MESSAGE: typed wrappers over the base class's untyped List plus overrides that name
 * the row type.
 */
using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    [Serializable()]
    public class RSER_T_XREF : SAPTable
    {
        /// <summary>
        /// These overrides tell the base table that rows are RSERERPTXREF and how to create an
        /// empty one.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(RSERERPTXREF);
        }

        public override object CreateNewRow()
        {
            return new RSERERPTXREF();
        }

        /// <summary>
        /// The getter casts, so an item of another type added to List directly throws
        /// InvalidCastException when read.
        /// </summary>
        public RSERERPTXREF this[int index]
        {
            get
            {
                return (RSERERPTXREF)this.List[index];
            }
            set
            {
                this.List[index] = value;
            }
        }

        public int Add(RSERERPTXREF value)
        {
            return base.List.Add(value);
        }

        public void Insert(int index, RSERERPTXREF value)
        {
            base.List.Insert(index, value);
        }

        public int IndexOf(RSERERPTXREF value)
        {
            return base.List.IndexOf(value);
        }

        public bool Contains(RSERERPTXREF value)
        {
            return base.List.Contains(value);
        }

        public void Remove(RSERERPTXREF value)
        {
            base.List.Remove(value);
        }

        /// <summary>
        /// Fails through ICollection.CopyTo if the array lacks room from index on.
        /// </summary>
        public void CopyTo(RSERERPTXREF[] array, int index)
        {
            ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
