// Stand-in for the host program's plug-in SDK (AVSDK): an open stream on a channel that hands over frames.
namespace AVSDK
{
    public abstract class AVStream
    {
        private bool m_Disposed;

        protected AVChannel m_Channel;

        protected AVStream(AVChannel channel)
        {
            m_Channel = channel;
        }

        public abstract void Receive(ref AVBuffer video, ref AVBuffer audio);

        public abstract void SendBegin(ref AVBuffer video, ref AVBuffer audio);

        public abstract void SendEnd();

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
