/*
 * Needs a message; a catch for TelCtrlException also catches it.
 */
namespace TelCtrlCS
{
    public class TelNotZeroException : TelCtrlException
    {
        public TelNotZeroException(string Msg)
            : base(Msg)
        {
        }
    }
}
