/*
 * Managed import of a creatable COM palette class. Its members have no managed body, so every call
 * is carried out by the underlying COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ENCX
{
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F5F6-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class DisplayPaletteClass : IDisplayPalette, DisplayPalette
    {
        /// <summary>
        /// Restricted, hidden member whose pointer-sized result is marshaled as a uint.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [DispId(4)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern PaletteType PalType { get; set; }
    }
}
