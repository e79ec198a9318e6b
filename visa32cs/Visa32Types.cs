using System;
using System.Collections.Generic;
namespace visa32cs
{
    [CLSCompliant(false)]
    public enum Visa32EventType : uint
    {
        /// <summary>
        /// Values are the driver's event type codes and are passed to it unchanged.
        /// </summary>
        ServiceRequest = 0x3FFF200B,
        /// <summary>
        /// AllEnabledEvents selects every event type that is currently enabled on the session.
        /// </summary>
        AllEnabledEvents = 0x3FFF7FFF,
    }

    public enum eVisaInterface
    {
        GPIB = 0,
        TCP = 1,
    }

    /// <summary>
    /// For Event Handling
    /// </summary>
    [CLSCompliant(false)]
    public enum Visa32MechanismType : ushort
    {
        /// <summary>
        /// Invoke using an application-installed event handler.
        /// </summary>
        Handler = 2,
        /// <summary>
        /// Enqueue in a queue where the application can retrieve them.
        /// </summary>
        Queue = 1,
        /// <summary>
        ///  Enqueue all events.
        /// </summary>
        ALL = 0xFFFF,
        /// <summary>
        /// Enqueue events according to its current enable/disable status.
        /// </summary>
        ANY = 0,
    }

    /// <summary>
    /// Status Code
    /// </summary>
    [CLSCompliant(false)]
    public enum Visa32StatusCode : uint
    {
        /// <summary>
        /// -1073807298 &amp; 0xFFFFFFFF = 0xBFFF003E
        /// </summary>
        ErrorIo = 0xBFFF003E,
        /// <summary>
        /// -1073807339 &amp; 0xFFFFFFFF = 0xBFFF0015
        /// </summary>
        ErrorTimeout = 0xBFFF0015,
        /// <summary>
        /// -1073807194 &amp; 0xFFFFFFFF = 0xBFFF00A6
        /// </summary>
        ErrorConnectionLost = 0xBFFF00A6,
        /// <summary>
        /// -1073807343 &amp; 0xFFFFFFFF = 0xBFFF0011
        /// </summary>
        ErrorResourceNotFound = 0xBFFF0011,
        /// <summary>
        /// -1073807305 &amp; 0xFFFFFFFF = 0xBFFF0037
        /// </summary>
        ErrorInputProtocolViolation = 0xBFFF0037,
    }
    /// <summary>
    /// Status byte flag
    /// </summary>
    public enum Visa32StatusByteFlags : short
    {
        /// <summary>
        /// (STB) 0x40
        /// </summary>
        RequestingService = 0x40,
        /// <summary>
        /// (STB) 0x20
        /// </summary>
        EventStatusRegister = 0x20,
        /// <summary>
        /// (STB) 0x10
        /// </summary>
        MessageAvailable = 0x10,
    }

    /// <summary>
    /// Visa32 exception
    /// </summary>
    [CLSCompliant(false)]
    public class Visa32Exception : Exception
    {
        /// <summary>
        /// Return code of visa32 library
        /// </summary>
        public uint ErrorCode { get; set; }
        /// <summary/>
        public Visa32Exception(string message, uint err)
            : base(message)
        {
            // Holds the raw driver status, the negative int cast to uint, so it compares directly
            // with Visa32StatusCode.
            ErrorCode = err;
        }
        /// <summary/>
        public Visa32Exception(string message, uint err, Exception inner)
            : base(message, inner)
        {
            ErrorCode = err;
        }
    }

    /// <summary>
    /// Event info for native event service
    /// </summary>
    [CLSCompliant(false)]
    public class Visa32EventArgs : EventArgs
    {
        /// <summary>
        /// Event Type
        /// </summary>
        public Visa32EventType EventType { get { return _eventType; } }
        /// <summary>
        /// ServiceRequest is only a default; the constructor always overwrites it.
        /// </summary>
        private Visa32EventType _eventType = Visa32EventType.ServiceRequest;
        /// <summary/>
        public Visa32EventArgs(Visa32EventType type)
        {
            _eventType = type;
        }
    }
    /// <summary>
    /// Event delegate for visa native event
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    [CLSCompliant(false)]
    public delegate void Visa32EventHandler(object sender, Visa32EventArgs e);



}
