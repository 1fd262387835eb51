/*
 * Provider codes for DownloadAndInstall; the explicit numbers are what COM receives.
 */
namespace ManageENC
{
	public enum ENCProvider
	{
		EP_AVCS = 2,
		EP_NOAA = 0,
		EP_PRIMAR = 1
	}


}
