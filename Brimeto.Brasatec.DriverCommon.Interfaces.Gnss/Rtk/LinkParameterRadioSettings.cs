using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Base class to implement an <see cref="ILinkParameterRadioSettings"/>.
    /// </summary>
    public abstract class LinkParameterRadioSettings : ILinkParameterRadioSettings
    {
        /// <summary>
        /// Backing field for property <see cref="ChannelId"/>
        /// </summary>
        private int _channelId;

        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The type.</value>
        public abstract LinkParameterType Type { get; }

        /// <summary>
        /// Gets or sets the channel id.
        /// </summary>
        /// <value>The channel id.</value>
        public virtual int ChannelId
        {
            // The channel id is stored without range checks against any scanned channel list, and
            // it starts at 0.
            get => _channelId;
            set => _channelId = value;
        }

        /// <summary>
        /// Begins the scan for channels.
        /// </summary>
        /// <param name="asyncCallback">The async callback.</param>
        /// <returns>The result interface of the asynchronous request.</returns>
        public IAsyncResult BeginScanForChannels(AsyncCallback asyncCallback)
        {
            // This overload passes null state, so EndScanForChannels gets no custom state back.
            return BeginScanForChannels(asyncCallback, null);
        }

        /// <summary>
        /// Begins the scan for channels.
        /// </summary>
        /// <param name="asyncCallback">The async callback.</param>
        /// <param name="state">The state.</param>
        /// <returns>The result interface of the asynchronous request.</returns>
        public IAsyncResult BeginScanForChannels(AsyncCallback asyncCallback, object state)
        {
            // The abstract ScanForChannels is wrapped, so each derived class's own scan delegate
            // runs off the caller's thread.
            return AsyncHelper.BeginMethod(ScanForChannels, asyncCallback, state);
        }

        /// <summary>
        /// Ends the scan for channels.
        /// </summary>
        /// <param name="asyncResult">The result.</param>
        /// <returns>The channels found.</returns>
        public IEnumerable<IRadioChannel> EndScanForChannels(IAsyncResult asyncResult)
        {
            // This blocks until the scan finishes and gives back the same sequence the derived
            // scan returned, without copying it.
            return AsyncHelper.EndMethod<IEnumerable<IRadioChannel>>(asyncResult);
        }

        /// <summary>
        /// Scans for channels.
        /// </summary>
        /// <returns>The channels found.</returns>
        public abstract IEnumerable<IRadioChannel> ScanForChannels();
    }
}
