/*
 * Defines event arguments that carry a single string value to event handlers.
 */
using System;
using Windows.Devices.Enumeration;
using Windows.Devices.Bluetooth;
using Windows.Devices.Bluetooth.GenericAttributeProfile;
using Windows.Storage.Streams;

namespace BLEdrvFORTEST
{
    public class MsgReceivedEventArgs : EventArgs
    {
        /// <summary>
        /// Null until assigned; the public setter also lets handlers overwrite it.
        /// </summary>
        public string MSGRX { get; set; }
    }
}
