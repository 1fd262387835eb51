/*
 * Codes for the kind of geometry a feature has, as returned by S57ManagerClass.Geometry.
 */
namespace ENCX {
    
    public enum S57FeatureGeometry : int {
        FG_None = 0,
        FG_Point = 1,
        FG_Line = 2,
        FG_Area = 3,
        FG_Sounding = 4,
        FG_Unknown = 5,
    }
}
