/*
 * Modes for detailed scale-bar display, passed as ints over COM.
 */
namespace ENCX {
    
    public enum SBDetailedMode : int {
        SDM_Off = 0,
        SDM_Auto = 1,
        SDM_UseMetres = 2,
    }
}
