/*
 * Wraps the creatable COM manager that opens a SENC folder and answers questions about its cells
 * and features. A session opens through OpenSenc, OpenSenc2 or OpenSencAndWVS, each taking a
 * Library object, and closes with CloseSenc. Cells lists cell identifiers for a product list and a
 * GeoRect. CellInfo, ObjectClass, Geometry and the FeatureInfo methods then take cell or feature
 * identifiers. Geometry returns an S57FeatureGeometry code whose Point, Line, Area and Sounding
 * names match the four typed FeatureInfo methods.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F607-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57ManagerClass : IS57Manager, S57Manager {
        
        [DispId(1)]
        public virtual extern void OpenSenc([In()][MarshalAs(UnmanagedType.Interface)] Library EncXLibrary, [In()][MarshalAs(UnmanagedType.BStr)] string sSencFolder);
        
        [DispId(3)]
        public virtual extern void CloseSenc();
        
        /// <summary>
        /// Takes an S57ProductAndUsages list and a GeoRect, and InstalledProducts returns a list of
        /// that same type.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57CellIdentifiers Cells([In()][MarshalAs(UnmanagedType.Interface)] S57ProductAndUsages ProductAndUsages, [In()][MarshalAs(UnmanagedType.Interface)] GeoRect cr);
        
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57CellInfo CellInfo([In()][MarshalAs(UnmanagedType.Interface)] S57CellIdentifier piCellID);
        
        /// <summary>
        /// ObjectClass, Geometry and all FeatureInfo methods take an S57FeatureIdentifier, such as
        /// one from S57FeatureQueryClass.Results.
        /// </summary>
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57ObjectClass ObjectClass([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier fid);
        
        [DispId(10)]
        public virtual extern S57FeatureGeometry Geometry([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier pifid);
        
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57FeatureInfo FeatureInfo([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier pifid);
        
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57FeaturePoint FeatureInfoPoint([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier pifid);
        
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57FeatureLine FeatureInfoLine([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier pifid);
        
        [DispId(14)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57FeatureArea FeatureInfoArea([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier pifid);
        
        [DispId(15)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern S57FeatureSounding FeatureInfoSounding([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier pifid);
        
        [DispId(16)]
        public virtual extern void RunInstallApplication([In()][MarshalAs(UnmanagedType.BStr)] string pathToApplication);
        
        /// <summary>
        /// Takes its path and options from an S57ManagerInitialisationData object instead of a
        /// folder string.
        /// </summary>
        [DispId(17)]
        public virtual extern void OpenSenc2([In()][MarshalAs(UnmanagedType.Interface)] Library EncXLibrary, [In()][MarshalAs(UnmanagedType.Interface)] S57ManagerInitialisationData p);
        
        /// <summary>
        /// Takes a WVS file or folder path as well as the SENC folder.
        /// </summary>
        [DispId(18)]
        public virtual extern void OpenSencAndWVS([In()][MarshalAs(UnmanagedType.Interface)] Library EncXLibrary, [In()][MarshalAs(UnmanagedType.BStr)] string sSencFolder, [In()][MarshalAs(UnmanagedType.BStr)] string sWVSFileOrFolder);
        
        /// <summary>
        /// It is restricted, so scripting clients do not see it, and it returns a string.
        /// </summary>
        [DispId(23)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string UserPermit();
        
        /// <summary>
        /// IsValidSencFolder and CreateSencFolder take a bare path and no Library object.
        /// </summary>
        [DispId(24)]
        public virtual extern bool IsValidSencFolder([In()][MarshalAs(UnmanagedType.BStr)] string sPath);
        
        [DispId(25)]
        public virtual extern void CreateSencFolder([In()][MarshalAs(UnmanagedType.BStr)] string sPath);
        
        /// <summary>
        /// It is restricted and hidden, and it returns a raw value typed ULONG_PTR in the type
        /// library.
        /// </summary>
        [DispId(28)]
        [TypeLibFunc((System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern S57ProductAndUsages InstalledProducts { get; }
    }
}
