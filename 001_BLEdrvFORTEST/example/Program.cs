/*
 * Prints each command-line argument by raising a static event once per argument to a
 * console-writing handler.
 */
using System;

namespace BLEdrvFORTEST.Example
{
    public static class Program
    {
        public static event EventHandler<MsgReceivedEventArgs> MessageReceived;

        public static void Main(string[] args)
        {
            // Subscribed before the loop, because events raised without a handler are skipped.
            MessageReceived += (sender, e) => Console.WriteLine("MSGRX: " + e.MSGRX);
            foreach (string text in args)
            {
                MessageReceived?.Invoke(null, new MsgReceivedEventArgs { MSGRX = text });
            }
        }
    }
}
