/*
 * Wraps the native VISA library (visa32.dll) so an instrument can be opened, configured, written
 * to, read from, found and closed. Open gets a resource-manager session on demand, opens the
 * instrument session with viOpen and turns on the termination character. Reads and writes then go
 * through the instrument handle, and any nonzero native status that is not explicitly accepted
 * becomes a Visa32Exception. Service-request support is wired through virtual hooks whose bodies
 * are empty here. Dispose and Open both tear down the session, closing the instrument before the
 * resource manager.
 */
using System;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Text;
using System.Threading;

namespace visa32cs
{
    public class visa32 : IDisposable
    {
        #region CLSCompliant(false) Variables

        /// <summary>
        /// Attribute identifiers passed to viGetAttribute and viSetAttribute by the Timeout,
        /// TerminationCharacterEnabled and TerminationCharacter properties.
        /// </summary>
        [CLSCompliant(false)] protected const UInt32 VI_ATTR_TMO_VALUE      = 0x3FFF001A;
        [CLSCompliant(false)] protected const UInt32 VI_ATTR_TERMCHAR_EN    = 0x3FFF0038;
        [CLSCompliant(false)] protected const UInt32 VI_ATTR_TERMCHAR       = 0x3FFF0018;

        /// <summary>
        /// Status codes compared against native return values; each is either accepted as success
        /// or tolerated by a specific method.
        /// </summary>
        [CLSCompliant(false)] protected const UInt32 VI_ERROR_RSRC_NFOUND   = 0xBFFF0011;
        [CLSCompliant(false)] protected const UInt32 VI_SUCCESS_TERM_CHAR   = 0x3FFF0005;
        [CLSCompliant(false)] protected const UInt32 VI_SUCCESS_MAX_CNT     = 0x3FFF0006;
        [CLSCompliant(false)] protected const UInt32 VI_WARN_CONFIG_NLOADED = 0x3FFF0077;
        [CLSCompliant(false)] protected const UInt32 VI_WARN_NSUP_ATTR_STATE = 0x3FFF0084;

        /* Event notification codes (ViEventType) */
        [CLSCompliant(false)] protected const UInt32 VI_SUCCESS_EVENT_EN    = 0x3FFF0002;
        [CLSCompliant(false)] protected const UInt32 VI_SUCCESS_EVENT_DIS   = 0x3FFF0003;
        [CLSCompliant(false)] protected const UInt32 VI_SUCCESS_QUEUE_EMPTY = 0x3FFF0004;
        [CLSCompliant(false)] protected const UInt32 VI_TRUE = 1;
        [CLSCompliant(false)] protected const UInt32 VI_FALSE = 0;

        protected const int  VI_TMO = 0;
        #endregion

        #region Private Variables
        /// <summary>
        /// Session handle from viOpenDefaultRM; zero means no resource manager is open, which
        /// OpenResourceManager and CloseResourceManager both rely on.
        /// </summary>
        private UIntPtr _resourceManager = UIntPtr.Zero;

        /// <summary>
        /// Instrument session handle filled by viOpen; zero means closed, and CloseInstrument
        /// resets it to zero only after viClose succeeds.
        /// </summary>
        [CLSCompliant(false)]
        protected UIntPtr _instrument = UIntPtr.Zero;

        /// <summary>
        /// Set by Open from the second colon-separated field of GPIB or TCPIP resource names; left
        /// as it was for any other prefix.
        /// </summary>
        private string _address;
        private UInt32 _defaultBufferSize = 1024;
        private bool _disposed = false;
        /// <summary>
        /// Receive buffer used by Read; it is sized from _defaultBufferSize and replaced whenever
        /// DefaultBufferSize is set.
        /// </summary>
        private byte[] _buffer = null;
        
        /// <summary>
        /// Lock that serialises Read so that two threads never fill the shared _buffer at the same
        /// time.
        /// </summary>
        private object _syncObj = new object();

        /// <summary>
        /// Random value picked in the constructor, intended as the user handle for viInstallHandler
        /// and viUninstallHandler.
        /// </summary>
        [CLSCompliant(false)]
        protected UInt32 _userhandle;
        /// <summary>
        /// A handler passed to viInstallHandler must stay referenced here while it is installed,
        /// because the marshalled function pointer alone does not keep the delegate alive.
        /// </summary>
        [CLSCompliant(false)]
        protected ViHndlr _hndr;

        /// <summary>
        /// Holds the current service-request subscribers; ServiceHandler reads it whenever a VISA
        /// event arrives.
        /// </summary>
        private Visa32EventHandler _servicereq = null;
        #endregion

        #region VISA native functions

        /// <summary>
        /// Each import returns a VISA status code where 0 means success; the wrappers below turn
        /// unexpected codes into Visa32Exception.
        /// </summary>
        [DllImport("visa32.dll")]
        static extern int viOpenDefaultRM(ref UIntPtr resManager);

        [DllImport("visa32.dll")]
        static extern int viOpen(UInt32 resManager, String name, UInt32 mode, UInt32 timeout, ref UIntPtr inst);

        [DllImport("visa32.dll")]
        static extern int viWrite(UInt32 inst, Byte[] cmd, UInt32 size, ref UInt32 count);

        [DllImport("visa32.dll")]
        static extern int viRead(UInt32 inst, Byte[] res, UInt32 resSize, ref UInt32 count);

        [DllImport("visa32.dll")]
        static extern int viClose(UInt32 inst);

        [DllImport("visa32.dll")]
        static extern int viSetAttribute(UInt32 inst, UInt32 attrName, UInt32 attrValue);

        [DllImport("visa32.dll")]
        static extern int viGetAttribute(UInt32 inst, UInt32 attrName, ref UIntPtr attrValue);

        [DllImport("visa32.dll")]
        static extern int viClear(UInt32 inst);

        [DllImport("visa32.dll")]
        static extern int viFindRsrc(UInt32 resManager, string expr,
                                     ref UInt32 findList, ref UInt32 retcnt,
                                     Byte[] instrDesc);

        [DllImport("visa32.dll")]
        static extern int viFindNext(UInt32 findList, Byte[] desc);

        #endregion // VISA native functions

        #region CLSCompliant(false) VISA native functions

        [DllImport("visa32.dll")]
        [CLSCompliant(false)]
        protected static extern int viEnableEvent(UInt32 inst, UInt32 eventType,
                                          UInt16 mechanism, UInt32 context);

        [DllImport("visa32.dll")]
        [CLSCompliant(false)]
        protected static extern int viDisableEvent(UInt32 vi, UInt32 eventType,
                                          UInt16 mechanism);

        [DllImport("visa32.dll")]
        [CLSCompliant(false)]
        protected static extern int viDiscardEvents(
                                          UInt32 vi, UInt32 eventType,
                                          UInt16 mechanism);

        /// <summary>
        /// ViEvent handler.
        /// </summary>
        [CLSCompliant(false)]
        protected delegate int ViHndlr(UInt32 inst, UInt32 eventType, UInt32 evt, ref UInt32 userHandle);

        [DllImport("visa32.dll")]
        [CLSCompliant(false)]
        protected static extern int viInstallHandler( UInt32 inst, UInt32 eventType,
                                             ViHndlr handler, ref UInt32 userHandle);

        [DllImport("visa32.dll")]
        [CLSCompliant(false)]
        protected static extern int viUninstallHandler( UInt32 inst, UInt32 eventType,
                                               ViHndlr handler, ref UInt32 userHandle);
        [DllImport("visa32.dll")]
        static extern int viReadAsync(UInt32 inst, Byte[] buf, UInt32 cnt, ref UInt32 jobId);

        [DllImport("visa32.dll")]
        static extern int viReadSTB(UInt32 inst, ref UInt16 status);

        #endregion // VISA native functions

        #region Public Properties

        [CLSCompliant(false)]
        public virtual UInt32 DefaultBufferSize
        {
            get { return _defaultBufferSize; }
            // Assigning a size reallocates _buffer straight away, so the next Read receives in
            // chunks of that many bytes.
            set
            {
                _defaultBufferSize = value;
                _buffer = new byte[_defaultBufferSize];
            }
        }

        #region Attributes

        /// <summary>
        /// Gets or sets the GPIB bus or messaging timeout in milliseconds.
        /// </summary>
        /// <exception cref="Visa32Exception">Thrown when getting or setting the timeout fails.</exception>
        [CLSCompliant(false)]
        public virtual UInt32 Timeout
        {
            // Any nonzero status throws, including warnings, because only 0 is accepted on read.
            get
            {
                UIntPtr data = UIntPtr.Zero;
                int ret = viGetAttribute(_instrument.ToUInt32(), VI_ATTR_TMO_VALUE, ref data);
                if (ret != 0)
                {
                    string strerr = "viGetAttribute Error. ret=0x" + ret.ToString("X") + ". VI_ATTR_TMO_VALUE";
                    throw new Visa32Exception(strerr, (uint)ret);
                }
                return data.ToUInt32();
            }
            set
            {
                int ret = viSetAttribute(_instrument.ToUInt32(), VI_ATTR_TMO_VALUE, value);
                // VI_WARN_NSUP_ATTR_STATE is treated as success, so setting a value the device
                // reports as unsupported does not throw.
                if ((ret != 0) && (ret != VI_WARN_NSUP_ATTR_STATE))
                {
                    string strerr = "viSetAttribute Error. ret=0x" + ret.ToString("X") + ". " + value;
                    throw new Visa32Exception(strerr, (uint)ret);
                }
            }
        }

        /// <summary>
        /// Gets or sets the setting of the termination character at the end of the message sent on the bus.
        /// </summary>
        /// <exception cref="Visa32Exception">Thrown when getting or setting the flag fails.</exception>
        public virtual bool TerminationCharacterEnabled
        {
            get
            {
                UIntPtr data = UIntPtr.Zero;
                int ret = viGetAttribute(_instrument.ToUInt32(), VI_ATTR_TERMCHAR_EN, ref data);
                if (ret != 0)
                {
                    string strerr = "viGetAttribute Error. ret=0x" + ret.ToString("X") + ". VI_ATTR_TERMCHAR_EN";
                    throw new Visa32Exception(strerr, (uint)ret);
                }

                // Only an attribute value of exactly 1 counts as enabled; every other value reads
                // as false.
                if (data.ToUInt32() == VI_TRUE)
                    return true;

                return false;
            }
            set
            {
                UInt32 t;
                // Converts the bool into the VISA numeric true or false value the attribute
                // expects.
                if (value)
                    t = VI_TRUE;
                else
                    t = VI_FALSE;
                
                int ret = viSetAttribute(_instrument.ToUInt32(), VI_ATTR_TERMCHAR_EN, t);
                if ((ret != 0) && (ret != VI_WARN_NSUP_ATTR_STATE))
                {
                    string strerr = "viSetAttribute Error. ret=0x" + ret.ToString("X") + ". VI_ATTR_TERMCHAR_EN";
                    throw new Visa32Exception(strerr, (uint)ret);
                }
            }
        }

        /// <summary>
        /// Gets or sets the termination character.
        /// </summary>
        /// <exception cref="Visa32Exception">Thrown when getting or setting the character fails.</exception>
        public virtual byte TerminationCharacter
        {
            get
            {
                UIntPtr data = UIntPtr.Zero;
                int ret = viGetAttribute(_instrument.ToUInt32(), VI_ATTR_TERMCHAR, ref data);
                if (ret != 0)
                {
                    string strerr = "viGetAttribute Error. ret=0x" + ret.ToString("X") + ". VI_ATTR_TERMCHAR";
                    throw new Visa32Exception(strerr, (uint)ret);
                }
                // The attribute comes back in a pointer-sized value; only its low byte is kept as
                // the character.
                byte tch = (byte)data.ToUInt32();
                return tch;
            }
            set
            {
                Byte chr = value;
                int ret = viSetAttribute(_instrument.ToUInt32(), VI_ATTR_TERMCHAR, chr);
                if ((ret != 0) && (ret != VI_WARN_NSUP_ATTR_STATE))
                {
                    string strerr = "viSetAttribute Error. ret=0x" + ret.ToString("X") + ". VI_ATTR_TERMCHAR";
                    throw new Visa32Exception(strerr, (uint)ret);
                }
            }
        }
        #endregion // Attributes


        /// <summary>
        /// Gets the logical address of the resource. This may be as simple as GPIB::5::INSTR, or in the case of an
        /// instrument residing on a LAN it may be control data such as TCPIP::192.168.1.2::inst INSTR.
        /// </summary>
        public virtual string Address
        {
            get { return _address; }
        }


        /// <summary>
        /// Gets or sets a value indicating whether the service request callbacks are invoked synchronously.
        /// </summary>
        /// <remarks>
        /// If SynchronizeCallbacks is set to <b>true</b> the callback method is invoked directly in the VISA thread.
        /// <para>If SynchronizeCallbacks is set to <b>false</b> (the default) the callback is invoked asynchronously
        /// on a thread pool thread. This requires complete thread safety in the callback method
        /// and access to GUI controls must be synchronized by calling Control.Invoke or Control.BeginInvoke.</para>
        /// </remarks>
        public virtual bool SynchronizeCallbacks
        {
            // Read by ServiceHandler on every event to choose between a direct call and an
            // asynchronous call.
            get;
            set;
        }

        /// <summary>
        /// Passed as the timeout argument of viOpen in Open; the constructor sets it to 0.
        /// </summary>
        [CLSCompliant(false)]
        public UInt32 OpenTimeout
            { get; set; }


        #endregion

        #region Constructor/Finalise methods

         //Public members, Events
        [CLSCompliant(false)]
        public virtual event Visa32EventHandler ServiceRequest
        {
            // Installs the native handler and then replaces any earlier subscriber, so only the
            // most recent handler is kept.
            add
            {
                // Install underlying Visa32 service request handler
                InstallHandler();

                // Add event handler
                _servicereq = value;
            }
            // Uninstalls the native handler and clears the stored subscriber no matter which
            // handler is passed in.
            remove
            {
                // Remove underlying Visa32 service request handler
                UninstallHandler();

                // Remove event handler
                _servicereq = null;
            }
        }

        [CLSCompliant(false)]
        protected event Visa32EventHandler _serviceRequest
        {
            // Lock-free add: the delegates are combined and published with CompareExchange, and
            // the loop retries when another thread changed _servicereq between the read and the
            // exchange.
            add
            {
                Visa32EventHandler handler = _servicereq;
                Visa32EventHandler assumed;
                do
                {
                    assumed = handler;
                    Visa32EventHandler newEvent = (Visa32EventHandler)Delegate.Combine(assumed, value);
                    handler = Interlocked.CompareExchange(ref _servicereq, newEvent, assumed);
                } while (handler != assumed);
            }
            // Same compare-and-retry loop as add, using Delegate.Remove so that concurrent
            // removals are not lost.
            remove
            {
                Visa32EventHandler handler = _servicereq;
                Visa32EventHandler assumed;
                do
                {
                    assumed = handler;
                    Visa32EventHandler newEvent = (Visa32EventHandler)Delegate.Remove(assumed, value);
                    handler = Interlocked.CompareExchange(ref _servicereq, newEvent, assumed);
                } while (handler != assumed);
            }
        }

        public visa32()
        {
            _buffer = new byte[_defaultBufferSize];

            // The user handle is drawn from 0 to Int32.MaxValue - 1, so it always fits in a
            // non-negative int before the cast to UInt32.
            System.Random RandamNum = new Random();
            _userhandle = (UInt32)RandamNum.Next(0, Int32.MaxValue);
            RandamNum = null;

            OpenTimeout = 0;
        } // constructor

        /// <summary>
        /// Runs only if Dispose was never called; Dispose(false) still disables events and closes
        /// the native sessions.
        /// </summary>
        ~visa32()
        {
            // Call Dispose with false.  Since we're in the
            // destructor call, the managed resources will be
            // disposed of anyways.
            Dispose(false);
        }
        #endregion

        /// <summary>
        /// Dispose of Visa32 resources.
        /// </summary>
        public void Dispose()
        {
            // Performs the teardown and then suppresses finalisation, so the sessions are not
            // closed a second time from the finalizer.
            Dispose(true);

            // Take yourself off of the finalization queue
            // to prevent finalization code for this object
            // from executing a second time.
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Reset the Visa32 system and open the VISA resource manager and resource.
        /// </summary>
        /// <param name="resource">Resource name to be opened</param>
        public virtual void Open(string resource)
        {
            // Closes any session left from an earlier Open and then clears _disposed, so this
            // object can be reopened and disposed again later.
            Dispose(true);
            _disposed = false;

            // Opens the resource manager only when none is open yet.
            OpenResourceManager();

            // Open VISA resource
            int ret = viOpen(_resourceManager.ToUInt32(), resource, (UInt32)0, OpenTimeout, ref _instrument);
            // On failure the resource manager stays open and _instrument is not set by this call.
            if (ret != 0)
            {
                string strerr = "viOpen Error. ret=0x" + ret.ToString("X") + ". " + resource;
                throw new Visa32Exception(strerr, (uint)ret);
            }

            // Default properties
            TerminationCharacterEnabled = true;

            // Store Address
            if(resource.ToUpper().StartsWith("TCPIP") || resource.ToUpper().StartsWith("GPIB"))
            {
                string s = resource.Replace("::", ":");
                string[] strs = s.Split(':');
                _address = strs[1];
            }
        }

        #region Methods

        /// <summary>
        /// The command is sent as ASCII bytes; any nonzero status throws, so a value that does
        /// return is 0.
        /// </summary>
        public virtual int Write(string cmd)
        {
            UInt32 size = 0;
            Byte[] cmdbuff = System.Text.Encoding.ASCII.GetBytes(cmd);
            int ret = viWrite(_instrument.ToUInt32(), cmdbuff, (UInt32)cmd.Length, ref size);

            if (ret != 0)
            {
                string strerr = "Write viWrite Error. ret=0x" + ret.ToString("X") + ". ";
                throw new Visa32Exception(strerr, (uint)ret);
            }
            return ret;
        }
        
        /// <summary>
        /// Sends the array unchanged, using its full length as the byte count.
        /// </summary>
        public virtual int Write(byte[] data)
        {
            UInt32 size = 0;
            int ret = viWrite(_instrument.ToUInt32(), data, (UInt32)data.Length, ref size);

            if (ret != 0)
            {
                string strerr = "Write viWrite Error. ret=0x" + ret.ToString("X") + ". ";
                throw new Visa32Exception(strerr, (uint)ret);
            }
            return ret;
        }
        
        /// <summary>
        /// Writes the command and then reads the reply through Read, which locks and gathers chunks
        /// until the termination character is seen.
        /// </summary>
        public virtual int Query(string cmd, out string result)
        {
            result = "";
            int ret = 0;
            UInt32 size = 0;
            
            ret = Write(cmd);
            if (ret != 0)
            {
                System.Diagnostics.Trace.WriteLine("ret = 0x" + ret.ToString("X"));
                return ret;
            }

            ret = Read(out result, out size);

            return ret;
        }

        /// <summary>
        /// Same write-then-read sequence; failures surface as Visa32Exception and the reply string
        /// is returned directly.
        /// </summary>
        public virtual string Query(string cmd)
        {
            string r = "";
            UInt32 size = 0;
            Write(cmd);
            Read(out r, out size);
            return r;
        }

        /// <summary>
        /// Reads the reply with a single viRead of at most CountToRead bytes rather than the
        /// chunked Read.
        /// </summary>
        public virtual string Query(string cmd, int CountToRead)
        {
            String r = "";

            int ret = Write(cmd);
            if (ret != 0)
            {
                System.Diagnostics.Trace.WriteLine("ret = 0x" + ret.ToString("X"));
                return r;
            }

            r = ReadString(CountToRead);

            return r;
        } //Query

        /// <summary>
        /// Holds _syncObj for the whole receive, so concurrent callers get whole replies one after
        /// another.
        /// </summary>
        [CLSCompliant(false)]
        public virtual int Read(out string result, out UInt32 count)
        {
            int ret = 0;
            lock (_syncObj)
            {
                count = 0;
                
                ret = _readstring(ref _instrument, ref _buffer, out result, out count);
            }
            return ret;
        }

        /// <summary>
        /// Calls viRead repeatedly into buff. VI_SUCCESS_MAX_CNT means the buffer filled before the
        /// reply ended, so the loop keeps reading; a status of 0, or a termination character, ends
        /// it.
        /// </summary>
        private static int _readstring(ref UIntPtr inst, ref byte[] buff, out string result, out UInt32 count)
        {
            int ret = 0;
            UInt32 size = 0;
            count = 0;
            StringBuilder sb = new StringBuilder();
            bool terminationChrFlg = true;

            do
            {
                //文字列の受信
                ret = viRead(inst.ToUInt32(), buff, (UInt32)(buff.Length), ref size);
                // A termination character is normalised to 0 so that it ends the loop in the same
                // way as a plain success.
                if (ret == VI_SUCCESS_TERM_CHAR)
                    ret = 0;

                // Only 0 and VI_SUCCESS_MAX_CNT may continue; any other status throws, and text
                // already gathered is discarded.
                if ((ret != 0) && (ret != VI_SUCCESS_MAX_CNT))
                {
                    string strerr = "Read viRead Error. ret=0x" + ret.ToString("X") + ". ";
                    throw new Visa32Exception(strerr, (uint)ret);
                }

                // Fast path: when the first read already completes the reply, it is decoded
                // straight from buff without using the StringBuilder.
                if (ret == 0 && terminationChrFlg == true)  //終端文字が含まれていた場合
                {
                    count = size;
                    result = System.Text.Encoding.ASCII.GetString(buff, 0, (int)size);
                    return ret;
                } //end if

                // From here on every chunk is appended. Example: with a 1024-byte buffer and a
                // 1500-byte reply, the first read returns MAX_CNT with 1024 bytes and the second
                // returns 476 bytes, so count is 1500.
                terminationChrFlg = false;

                count += size;
                sb.Append(System.Text.Encoding.ASCII.GetString(buff, 0, (int)size));

            } while (ret == VI_SUCCESS_MAX_CNT);

            // ASCII decoding turns each byte into one char, so the total byte count matches the
            // builder length.
            result = sb.ToString(0, (int)count);

            return ret;
        } //end textRead

        /// <summary>
        /// A single viRead into a new buffer of countToRead bytes; a longer reply is not drained,
        /// and what remains is left for the next read.
        /// </summary>
        public virtual string ReadString(int countToRead)
        {
            String returnStr = "";
            Byte[] resultBuff = new Byte[countToRead];
            UInt32 size = 0;

            //文字列の受信
            int ret = viRead(_instrument.ToUInt32(), resultBuff, (UInt32)countToRead, ref size);
            // 終端文字検出の警告を無視する
            if (ret == VI_SUCCESS_TERM_CHAR || ret == VI_SUCCESS_MAX_CNT)
                ret = 0;

            if (ret != 0)
            {
                string strerr = "viRead Error. ret=0x" + ret.ToString("X") + ". ";
                throw new Visa32Exception(strerr, (uint)ret);
            }

            // Only the size bytes actually received are decoded, so a short reply gives a short
            // string.
            returnStr = System.Text.Encoding.ASCII.GetString(resultBuff, 0, (int)size);

            return returnStr;
        } //end ReadString
        
        /// <summary>
        /// Reads once into a new array of countToRead bytes and returns that whole array; bytes not
        /// filled by viRead stay 0.
        /// </summary>
        public virtual byte[] ReadByteArray(int countToRead)
        {
            Byte[] ret = new Byte[countToRead];
            UInt32 size = 0;

            // Receive a block of data
            int rs = viRead(_instrument.ToUInt32(), ret, (UInt32)countToRead, ref size);
            // ignore the warning about termination character detection
            if (rs == VI_SUCCESS_TERM_CHAR || rs == VI_SUCCESS_MAX_CNT)
                rs = 0;

            if (rs != 0)
            {
                string strerr = "viRead Error. ret=0x" + rs.ToString("X") + ". ";
                throw new Visa32Exception(strerr, (uint)rs);
            }

            return ret;
        }

        /// <summary>
        /// Reads the 16-bit status byte with viReadSTB and casts it to Visa32StatusByteFlags.
        /// </summary>
        public virtual Visa32StatusByteFlags ReadStatusByte()
        {
            UInt16 stb = 0;
            int ret = viReadSTB(_instrument.ToUInt32(), ref stb);
            if (ret != 0)
            {
                string strerr = "viReadSTB Error. ret=0x" + ret.ToString("X") + ". ";
                throw new Visa32Exception(strerr, (uint)ret);
            }
            return (Visa32StatusByteFlags)stb;
        }

        /// <summary>
        /// Issues viClear on the instrument session; any nonzero status throws.
        /// </summary>
        public virtual int Clear()
        {
            int ret = viClear(_instrument.ToUInt32());
            if (ret != 0)
            {
                string strerr = "viClear Error. ret=0x" + ret.ToString("X") + ". ";
                throw new Visa32Exception(strerr, (uint)ret);
            }
            return ret;
        }

        /// <summary>
        /// Opens the resource manager if needed, so it can run before Open; a "resource not found"
        /// status gives an empty list instead of an exception.
        /// </summary>
        public virtual List<string> FindResources(string expr)
        {
            List<string> arr = new List<string>();
            UInt32 findList = 0;
            UInt32 retcnt = 0;
            // Each resource descriptor is received into this fixed 256-byte buffer.
            Byte[] instrDesc = new Byte[256];
            int state = 0;
            
            OpenResourceManager();
            
            state = viFindRsrc(_resourceManager.ToUInt32(), expr, ref findList, ref retcnt, instrDesc);
            // VI_ERROR_RSRC_NFOUND has its high bit set, so it is compared as a negative int
            // through an unchecked cast.
            if (state != 0 && state != unchecked((int)VI_ERROR_RSRC_NFOUND))
            {
                throw new Visa32Exception("viFindRsrc(" + expr + ") Error. ret=" + state.ToString("X"), (uint)state);
            }
            if (retcnt != 0)
            {

                // The whole 256-byte buffer is decoded and the trailing nulls trimmed, which
                // leaves just the descriptor text.
                String ret = System.Text.Encoding.ASCII.GetString(instrDesc);
                ret = ret.Trim('\0');
                arr.Add(ret);

                // viFindRsrc already returned the first match, so viFindNext is called retcnt - 1
                // times; for example, retcnt 3 means two more calls.
                for (int i = 0; i < retcnt - 1; i++)
                {
                    // Zeroing the buffer first stops a shorter name from keeping leftover
                    // characters of the previous, longer one.
                    Array.Clear(instrDesc, 0, instrDesc.Length);
                    state = viFindNext(findList, instrDesc);
                    if (state != 0)
                    {
                        throw new Visa32Exception("viFindNext(" + expr + ") Error. ret=" + state.ToString("X"), (uint)state);
                    }
                    ret = System.Text.Encoding.ASCII.GetString(instrDesc);
                    ret = ret.Trim('\0');
                    arr.Add(ret);
                }
            }

            return arr;
        }
        #endregion // Methods

        #region Protected CLSCompliant(false) Methods

        /// <summary>
        /// Empty virtual hooks; Dispose calls DisableEvent, so an override that throws
        /// Visa32Exception is caught and traced there.
        /// </summary>
        [CLSCompliant(false)]
        public virtual void EnableEvent(Visa32EventType type, Visa32MechanismType mecha)
        {
        }

        [CLSCompliant(false)]
        public virtual void DisableEvent(Visa32EventType type, Visa32MechanismType mecha)
        {
        }

        [CLSCompliant(false)]
        public virtual void DiscardEvent(Visa32EventType type)
        {
        }
        #endregion

        /// <summary>
        /// Each teardown step is wrapped so that a Visa32Exception is traced and the following
        /// steps still run. The instrument is closed before the resource manager that owns it. The
        /// _disposed flag makes repeat calls do nothing until Open clears it.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                // Disable events

                try
                {
                    // Disable generation of events on the resource
                    DisableEvent(Visa32EventType.ServiceRequest, Visa32MechanismType.ALL);
                }
                catch (Visa32Exception ex)
                {
                    Trace.WriteLine(ex.Message);
                }

                // Uninstall handler on the resource
                try
                {
                    // UninstallHandler is called here and again by the ServiceRequest remove
                    // accessor below when a subscriber exists.
                    UninstallHandler();
                }
                catch (Visa32Exception ex)
                {
                    Trace.WriteLine(ex.Message);
                }

                // Remove event handlers
                if (_servicereq != null)
                    ServiceRequest -= _servicereq;
                #region Clean up resources
                // Close the instrument
                try
                {
                    // If viClose fails, the handle is kept non-zero, so a later Dispose will try
                    // to close it again.
                    CloseInstrument();
                }
                catch (Visa32Exception ex)
                {
                    Trace.WriteLine(ex.Message);
                }

                // Close the resource manager
                try
                {
                    CloseResourceManager();
                }
                catch (Visa32Exception ex)
                {
                    Trace.WriteLine(ex.Message);
                }
                #endregion
                _disposed = true;
            }
        }

        #region Protected CLSCompliant(false) Methods
        
        /// <summary>
        /// Enables the generation of service request events.
        /// </summary>
        protected virtual void InstallHandler()
        {
        }

        /// <summary>
        /// Disables the generation of service request events.
        /// </summary>
        protected virtual void UninstallHandler()
        {
        }
        #endregion

        /// <summary>
        /// Callback matching ViHndlr. With SynchronizeCallbacks set, subscribers run on the calling
        /// VISA thread; otherwise BeginInvoke queues them and returns at once. It always returns 0
        /// to VISA.
        /// </summary>
        [CLSCompliant(false)]
        protected int ServiceHandler(UInt32 inst, UInt32 eventType, UInt32 evt, ref UInt32 userHandle)
        {
            if (_servicereq != null)
            {
                if (SynchronizeCallbacks)
                {
                    _servicereq(this, new Visa32EventArgs((Visa32EventType)eventType));
                }
                else
                {
                    _servicereq.BeginInvoke(this, new Visa32EventArgs((Visa32EventType)eventType), null, null);
                }
            }
        
            return 0;
        }

        /// <summary>
        /// Lazily opens the default resource manager once; VI_WARN_CONFIG_NLOADED is accepted as
        /// success.
        /// </summary>
        private void OpenResourceManager()
        {
            if (_resourceManager == UIntPtr.Zero)
            {
                // Open VISA resource manager
                int ret = viOpenDefaultRM(ref _resourceManager);

                if ((ret != 0) && (ret != VI_WARN_CONFIG_NLOADED))
                {
                    // Failed to initialise the VISA resource manager
                    string strerr = "viOpenDefaultRM Error. ret=" + ret.ToString();
                    throw new Visa32Exception(strerr, (uint)ret);
                }
            }
        }

        /// <summary>
        /// Closes the instrument only when a handle is held, and zeroes it only after viClose
        /// succeeds.
        /// </summary>
        private void CloseInstrument()
        {
            int ret = 0;
            if (_instrument != UIntPtr.Zero)
            {
                // Close the instrument.
                ret = viClose(_instrument.ToUInt32());
                if (ret != 0)
                {
                    throw new Visa32Exception("viClose(instrument) Error. ret=0x" + ret.ToString("X"),(uint)ret);
                }
                _instrument = UIntPtr.Zero;
            }
        }

        /// <summary>
        /// Same rule as CloseInstrument: the resource-manager handle is cleared only when viClose
        /// returns 0.
        /// </summary>
        private void CloseResourceManager()
        {
            int ret = 0;
            if (_resourceManager != UIntPtr.Zero)
            {
                // Close the VISA resource manager.
                ret = viClose(_resourceManager.ToUInt32());
                if (ret != 0)
                {
                    throw new Visa32Exception("viClose(resourceManager) Error. ret=0x" + ret.ToString("X"), (uint)ret);
                }
                _resourceManager = UIntPtr.Zero;
            }
        }
    } //class visa32
}
