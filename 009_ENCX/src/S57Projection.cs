/*
 * Projection codes passed as plain ints across the COM boundary.
 */
namespace ENCX {
    
    public enum S57Projection : int {
        S57Projection_Cylindrical = 0,
        S57Projection_Mercator = 1,
        S57Projection_PolarStereographic = 2,
        S57Projection_Tangential = 3,
    }
}
