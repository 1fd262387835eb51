namespace ENCX {
    
    /// <summary>
    /// Text groups that S57DisplaySettings.set_TextGroup switches on and off, numbered as the
    /// presentation library numbers them.
    /// </summary>
    public enum S57TextGroup : int {
        S57TextGroupLightDescriptions = 23,
        S57TextGroupAdditionalSoundingDepths = 33,
    }
}
