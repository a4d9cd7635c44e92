/*
 * Its constructor sends the message straight to TelCtrlException, adding no data.
 */
namespace TelCtrlCS
{
    public class TelEmergException : TelCtrlException  
    {
        public TelEmergException(string Msg)
            : base(Msg)
        {
        }
    }
}
