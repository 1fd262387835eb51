namespace ENCX {
    
    /// <summary>
    /// Text groups of the presentation library, by their instruction names, for
    /// S57DisplaySettings.set_TextGroup.
    /// </summary>
    public enum S52Text : int {
        TE = 20,
        LT = 23,
    }
    
    /// <summary>
    /// Display classes of the presentation library that S57DisplaySettings shows or hides one by
    /// one through its indexer.
    /// </summary>
    public enum S52Classes : int {
        M_QUAL = 0,
        M_CSCL = 1,
        M_UNIT = 2,
        M_COVR_category2_CATZOC1 = 3,
        OUR_TRACK = 4,
    }
}
