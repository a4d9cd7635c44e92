/*
 * Adds no state, so only its type tells it apart from other TelCtrlException errors.
 */
namespace TelCtrlCS
{
    public class AreaCodeLenException : TelCtrlException
    {
        public AreaCodeLenException(string Msg)
            : base(Msg)
        {
        }
    }
}
