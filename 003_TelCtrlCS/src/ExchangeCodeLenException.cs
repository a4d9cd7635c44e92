/*
 * Carries only a message; catching TelCtrlException also catches this type.
 */
namespace TelCtrlCS
{
    public class ExchangeCodeLenException : TelCtrlException
    {
        public ExchangeCodeLenException(string Msg)
            : base(Msg)
        {
        }
    }
}
