// Stand-in for the host program's plug-in SDK (AVSDK): one input channel of a device, its formats, connectors and streams.
namespace AVSDK
{
    public abstract class AVChannel
    {
        private bool m_Disposed;

        protected AVDevice m_Device;

        protected AVChannel(AVDevice device)
        {
            m_Device = device;
        }

        public abstract string Name { get; }

        public abstract void SetVideoFormat(AVVideoFormat fmt);

        public abstract AVVideoConnector[] GetSupportedVideoConnectors();

        public abstract AVAudioConnector[] GetSupportedAudioConnectors();

        public abstract AVVideoConnector GetVideoConnector();

        public abstract AVAudioConnector GetAudioConnector();

        public abstract AVVideoFormat GetVideoFormat();

        public abstract AVAudioFormat GetAudioFormat();

        public abstract AVStream CreateStream();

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
