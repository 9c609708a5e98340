// Stand-in for the host program's plug-in SDK (AVSDK): the device list base a capture plug-in derives from.
namespace AVSDK
{
    public abstract class AVDevices
    {
        private bool m_Disposed;

        public abstract int GetDeviceCount();

        public abstract AVDevice GetDevice(int index);

        /// <summary>
        /// Runs DisposeInternal once; later calls do nothing.
        /// </summary>
        public void Dispose()
        {
            if (!m_Disposed)
            {
                m_Disposed = true;
                DisposeInternal();
            }
        }

        protected virtual void DisposeInternal()
        {
        }
    }
}
