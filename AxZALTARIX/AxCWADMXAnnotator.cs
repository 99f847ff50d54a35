/*
 * Wraps an ActiveX annotator control so a Windows Forms form can host it. The base AxHost creates
 * the control from the class id given in the constructor. AttachInterfaces then casts that control
 * to ZALTARIX.IWADMXAnnotator and stores it in ocx, and each property and method forwards its call
 * to that reference. Every member first checks ocx and throws InvalidActiveXStateException while
 * it is null, so callers must wait until the control has been created.
 */
namespace dramevel.bi.et.wad.AxZALTARIX
{
    [System.ComponentModel.DesignTimeVisible(true)]
    [System.Windows.Forms.AxHost.ClsidAttribute("{30DD068D-5AD9-434c-AAAC-46ABE37194EB}")]
    public class AxCWADMXAnnotator : System.Windows.Forms.AxHost
    {
        /// <summary>
        /// Set only by AttachInterfaces; stays null until the control exists, or if the cast there
        /// throws.
        /// </summary>
        private ZALTARIX.IWADMXAnnotator ocx;

        /// <summary>
        /// AxHost uses this class id string to create the underlying control.
        /// </summary>
        public AxCWADMXAnnotator() : base("30dd068d-5ad9-434c-aaac-46abe37194eb")
        {
        }

        [System.Runtime.InteropServices.DispId(5)]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual object BrowserHost
        {
            // Write-only: there is no getter, and the value is passed to the control unchanged.
            set
            {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BrowserHost", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BrowserHost = value;
            }
        }

        /// <summary>
        /// The lowercase tags property reads and writes the control's Tags property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(6)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string tags
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("tags", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Tags;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("tags", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Tags = value;
            }
        }

        public virtual void DetachAnnotator()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DetachAnnotator", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.DetachAnnotator();
        }

        public virtual void AttachAnnotator(mshtml.IHTMLDocument2 pDoc)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AttachAnnotator", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AttachAnnotator(pDoc);
        }

        protected override void AttachInterfaces()
        {
            try
            {
                // Any exception from GetOcx or the cast is caught here, leaving ocx null, so later
                // calls report an invalid ActiveX state rather than failing at this point.
                this.ocx = ((ZALTARIX.IWADMXAnnotator)(this.GetOcx()));
            }
            catch (System.Exception)
            {
            }
        }
    }
}
