/*
 * Sink for the layer-drawing callback: it hands the device context handle, action,
 * product-and-usage value and layer byte unchanged to the provider's delegate.
 */
using System.Runtime.InteropServices;
using System.Security.Permissions;

namespace ENCX
{
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IS57DrawEvents_SinkHelper : _IS57DrawEvents
    {
        public _IS57DrawEvents_OnDrawLayerEventHandler m_OnDrawLayerDelegate;
        /// <summary>
        /// Cookie from Advise, given back to Unadvise on remove.
        /// </summary>
        public int m_dwCookie;

        public void OnDrawLayer(int hDC, S57CallBackDrawAction action, S57ProductAndUsage productAndUsage, byte layer)
        {
            checked
            {
                // Null until the provider assigns it after Advise, so an early callback is
                // skipped.
                if (this.m_OnDrawLayerDelegate != null)
                {
                    this.m_OnDrawLayerDelegate(hDC, action, productAndUsage, layer);
                }
            }
        }

        internal _IS57DrawEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnDrawLayerDelegate = null;
        }
    }
}
