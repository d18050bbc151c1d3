// Stand-in for the Infralution licensing library (not to be had here): the event data that
// part 004's BackgroundReauthenticationFailedHandler delegate carries. No member of it is called.
using System;

namespace Infralution.Licensing.Forms
{
    public class BackgroundReauthenticationFailedEventArgs : EventArgs
    {
    }
}
