/*
 * Enables, disables and discards native VISA events on the open instrument session, and installs
 * or removes a service-request handler for it. Each call converts the _instrument handle to a
 * 32-bit session value and checks the returned status. Specific success-with-warning codes count
 * as success, and any other nonzero status throws a Visa32Exception carrying that code.
 * InstallHandler must run before UninstallHandler, and the two share _hndr and _userhandle.
 */
using System;
using System.Linq.Expressions;
using System.Runtime.CompilerServices;
namespace visa32cs
{
    public class Gpib : visa32
    {
        public Gpib()
        {
        }

        [CLSCompliant(false)]
        public override void EnableEvent(Visa32EventType type, Visa32MechanismType mecha)
        {
            // While no session is open (_instrument is zero), this method does nothing and throws
            // nothing.
            if (_instrument != UIntPtr.Zero)
            {
                int ret = visa32.viEnableEvent(((UIntPtr)_instrument).ToUInt32(), (uint)type, (ushort)mecha, 0);
                // Enabling an already enabled event returns this warning code, so a repeated
                // enable does not throw.
                if (ret == 0x3FFF0002)
                {
                    //Ignore VI_SUCCESS_EVENT_ALREADY_ENABLED
                    ret = 0;
                }
                if (ret != 0)
                {
                    // Error statuses arrive as negative ints. For example, -1073807339 prints as
                    // ret=0xBFFF0015, and the cast stores ErrorCode 0xBFFF0015, which is
                    // Visa32StatusCode.ErrorTimeout.
                    throw new Visa32Exception("viEnableEvent Error. ret=0x" + ret.ToString("X") + ". ", (uint)ret);
                }
            }
        }
        [CLSCompliant(false)]
        public override void DisableEvent(Visa32EventType type, Visa32MechanismType mecha)
        {
            if (_instrument != UIntPtr.Zero)
            {
                int ret = visa32.viDisableEvent(((UIntPtr)_instrument).ToUInt32(), (uint)type, (ushort)mecha);
                if (ret == 0x3FFF0003)
                {
                    //Ignore VI_SUCCESS_EVENT_ALREADY_DISABLED
                    ret = 0;
                }
                if (ret != 0)
                {
                    throw new Visa32Exception("viDisableEvent Error. ret=0x" + ret.ToString("X") + ". ", (uint)ret);
                }
            }
        }
        [CLSCompliant(false)]
        public override void DiscardEvent(Visa32EventType type)
        {
            if (_instrument != UIntPtr.Zero)
            {
                // This passes mechanism value 0xFFFF (ALL) to the discard call. An empty queue
                // counts as success.
                int ret = visa32.viDiscardEvents(((UIntPtr)_instrument).ToUInt32(), (uint)type, (ushort)Visa32MechanismType.ALL);
                if (ret == 0x3FFF0004)
                {
                    //Ignore VI_SUCCESS_QUEUE_EMPTY
                    ret = 0;
                }
                if (ret != 0)
                {
                    throw new Visa32Exception("viDiscardEvents Error. ret=0x" + ret.ToString("X") + ". ", (uint)ret);
                }
            }
        }

        protected override void InstallHandler()
        {
            if (_instrument != UIntPtr.Zero)
            {
                // _hndr keeps the delegate referenced while the native library may call it, and
                // the uninstall call needs this same instance.
                _hndr = ServiceHandler;
                int ret = visa32.viInstallHandler(((UIntPtr)_instrument).ToUInt32(), (uint)Visa32EventType.ServiceRequest, _hndr, ref _userhandle);
                if (ret != 0)
                {
                    throw new Visa32Exception("viInstallHandler Error. ret=0x" + ret.ToString("X"), (uint)ret);
                }
            }
        }
        protected override void UninstallHandler()
        {
            // This is guarded by _hndr, not by the session. If the uninstall fails, _hndr stays
            // set.
            if (_hndr != null)
            {
                int ret = visa32.viUninstallHandler(((UIntPtr)_instrument).ToUInt32(), (uint)Visa32EventType.ServiceRequest, _hndr, ref _userhandle);
                if (ret != 0)
                {
                    throw new Visa32Exception("viUninstallHandler Error. ret=0x" + ret.ToString("X"), (uint)ret);
                }
                _hndr = null;
            }
        }

        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
        }
    }
}
