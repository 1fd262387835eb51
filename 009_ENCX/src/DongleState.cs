/*
 * Three dongle states, with underlying values 0, 1 and 2 in declaration order.
 */
namespace ENCX
{
    public enum DongleState
    {
        DS_NotFound,
        DS_Exists,
        DS_Active
    }
}
