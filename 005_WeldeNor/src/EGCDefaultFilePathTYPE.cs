/*
 * Numbers the default file path kinds 0 through 10, plus a second name for the job kind.
 */
namespace WeldeNor
{
    public enum EGCDefaultFilePathTYPE : int
    {
        EGCDefaultFilePathJob = 0,
        EGCDefaultFilePathExport = 1,
        EGCDefaultFilePathScript = 2,
        EGCDefaultFilePathSapphire = 3,
        EGCDefaultFilePathSpeedy = 4,
        EGCDefaultFilePathPegasus = 5,
        EGCDefaultFilePathFixturenet = 6,
        EGCDefaultFilePathGSIL = 7,
        EGCDefaultFilePathImages = 8,
        EGCDefaultFilePathDrlDrawingSymbols = 9,
        EGCDefaultFilePathAutoPanel = 10,
        /// <summary>
        /// Last is 11, one past AutoPanel, so it equals the count of kinds above it.
        /// </summary>
        EGCDefaultFilePathLast = 11,
        // The consumers' spelling (006): the job's work folder.
        dfpJOB_WKP = EGCDefaultFilePathJob
    }
}
