/*
 * Starts the WinForms message loop on an STA thread with Form1 as its window.
 */
using System;
using System.Windows.Forms;

namespace Sample03
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.Run(new Form1());
        }
    }
}
