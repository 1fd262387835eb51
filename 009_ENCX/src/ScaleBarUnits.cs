/*
 * Distance units a scale bar can show, passed as ints over COM.
 */
namespace ENCX {
    
    public enum ScaleBarUnits : int {
        SBU_Kilometres = 0,
        SBU_NauticalMiles = 1,
    }
}
