using System;

namespace MySessionController3Dx
{
    /// <summary>
    /// Carries one message for the page, passed as the argument of dscef.receivedString.
    /// </summary>
    public class RelayedMessageEventArgs : EventArgs
    {
        public string message;

        public RelayedMessageEventArgs(string message)
        {
            this.message = message;
        }
    }
}
