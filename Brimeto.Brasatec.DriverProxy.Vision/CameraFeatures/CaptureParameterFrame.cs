using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using FrameBridge = Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame.Frame;

namespace CameraFeatures
{
    /// <summary>
    /// Managed view of the frame capture parameter; the native state lives in the proxy object it
    /// holds.
    /// </summary>
    internal class CaptureParameterFrame : ICaptureParameterFrame, IProxyObjectHolder<ICaptureParameterProxy>
    {
        public CaptureParameterFrame(ICaptureParameterProxy proxyObject)
        {
            this.ProxyObject = proxyObject;
        }

        public CaptureParameterType Type
        {
            get
            {
                return CaptureParameterType.Frame;
            }
        }

        /// <summary>
        /// List frame types.
        /// </summary>
        /// <seealso cref="CreateFrame"/>
        public IEnumerable<FrameType> ListAllFrameTypes()
        {
            return from fe in this.ProxyCaptureParameterFrame.listAllFrameTypes()
                   select FrameBridge.FrameTypeMap.Map.MapValueToKey(fe);
        }

        /// <remarks>
        /// <para>
        /// Create a frame of some type.
        /// </para>
        /// <para>
        /// Check the array returned by the <see cref="ListAllFrameTypes"/> method to see which 
        /// frame types are supported.
        /// </para>
        /// </remarks>
        /// <exception cref="ArgumentException"> Unsupported frame type parameter.</exception>
        public IFrame CreateFrame(FrameType frameType)
        {
            //check if the parameter is supported
            if (ListAllFrameTypes().Contains(frameType) == false)
            {
                // Checked against the device's own list, so a frame type that exists in the enum
                // but is not offered by this device is rejected here.
                throw new ArgumentException("Unsupported frame type.");
            }

            return FrameBridge.MapFrame(
                this.ProxyCaptureParameterFrame.createFrame(
                    FrameBridge.FrameTypeMap.Map.MapKeyToValue(frameType)));
        }

        /// <remarks>
        /// <para>
        /// Get/Set the <see cref="IFrame"/> used for future captures. When no frame has been set,
        /// the default frame of the device is used.
        /// </para>
        ///  <para>
        /// The list of available <see cref="IFrame"/> types can be found in the 
        /// <see cref="ListAllFrameTypes"/> method.
        /// </para>
        /// </remarks>
        /// <exception cref="ArgumentException"> Unknown <see cref="IFrame"/> subclass.</exception>
        public IFrame Frame
        {
            get
            {
                // The frame is resolved from the proxy once and cached, so later gets return the
                // same IFrame instance until the setter replaces it.
                if (mFrame == null)
                {
                    IFrameProxy proxyFrame = this.ProxyCaptureParameterFrame.getFrame();
                    // A null frame from the proxy means none was ever set, so the device default
                    // is used instead.
                    if (proxyFrame == null)
                    {
                        //then this was a GET action, but the frame is null. That means the 
                        //default frame should be used for this device.
                        proxyFrame = this.ProxyCaptureParameterFrame.getDefaultFrame().clone();
                    }
                    mFrame = FrameBridge.MapFrame(proxyFrame);
                    // Writes the resolved frame back, so the proxy and the cached wrapper refer to
                    // the same native frame after the first get.
                    this.ProxyCaptureParameterFrame.setFrame(proxyFrame);
                }
                return this.mFrame;
            }
            set
            {
                // Only frames that wrap a native frame proxy can be passed down; any other IFrame
                // implementation is rejected.
                IProxyObjectHolder<IFrameProxy> p = value as IProxyObjectHolder<IFrameProxy>;

                if (p == null)
                {
                    throw new ArgumentException("Unknown IFrame subclass");
                }

                // The cache is updated before the proxy call, so if setFrame throws, the getter
                // still returns the new value.
                mFrame = value;
                this.ProxyCaptureParameterFrame.setFrame(p.ProxyObject);
            }
        }

        /// <summary>
        /// Looked up from ProxyObject on every access instead of being stored.
        /// </summary>
        private ICaptureParameterFrameProxy ProxyCaptureParameterFrame { get { return ICaptureParameterProxy.getCaptureParameterFrame(ProxyObject); } }

        public ICaptureParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            //noop
        }

        IFrame mFrame;
    }
}
