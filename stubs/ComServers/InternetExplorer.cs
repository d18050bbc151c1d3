// Stand-in for the web browser's COM server InternetExplorer.Application (made by CreateObject):
// there is no browser here, so it keeps the address it is sent to and prints it.
using System;
using System.Runtime.InteropServices;

namespace SHDocVw
{
    [ProgId("InternetExplorer.Application")]
    public class InternetExplorer
    {
        public string LocationURL { get; private set; } = "";
        public bool Visible { get; set; }

        public void Navigate(string URL)
        {
            LocationURL = URL;
            Console.WriteLine("Browser: " + URL);
        }
    }
}
