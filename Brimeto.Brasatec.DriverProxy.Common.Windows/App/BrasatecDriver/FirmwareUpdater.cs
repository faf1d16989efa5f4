using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.FirmwareUpdate;

namespace App.BrasatecDriver
{
  /// <summary>
  /// Wraps the native firmware-update interface and forwards its progress callbacks as the Progress
  /// event.
  /// </summary>
  internal class FirmwareUpdater : BrasatecFirmwareUpdateBaseBeta
  {
    private readonly ProxySensor m_ProxySensor;
    /// <summary>
    /// Cpp BrasatecFirmwareUpdate object wrapper.
    /// </summary>
    private readonly IBrasatecFirmwareUpdateProxy m_BrasatecFirmwareUpdateProxy;

    private readonly ListenerBridgeContainer<ProgressEventArgs, FirmwareProgressListener>
      m_ProgressListenerBridgeContainer;

    /// <summary>
    /// Subscribing registers through the native listener container, so handlers receive progress
    /// only via the event queue.
    /// </summary>
    public override event EventHandler<ProgressEventArgs> Progress
    {
      add { m_ProgressListenerBridgeContainer.Add(value); }
      remove { m_ProgressListenerBridgeContainer.Remove(value); }
    }

    public FirmwareUpdater (ProxySensor proxySensor,IBrasatecInterfaceProxy interfaceProxy)
    {
      m_ProxySensor = proxySensor;
      m_BrasatecFirmwareUpdateProxy = IBrasatecFirmwareUpdateProxy.getBrasatecFirmwareUpdate(interfaceProxy);
      m_ProgressListenerBridgeContainer = new ListenerBridgeContainer<ProgressEventArgs, FirmwareProgressListener>(
        proxySensor, m_BrasatecFirmwareUpdateProxy.addProgressListener, m_BrasatecFirmwareUpdateProxy.removeProgressListener);
    }

    #region IBrasatecFirmwareUpdateBeta

    /// <summary>
    /// Perform a firmware update, in a background job.
    /// </summary>
    /// <param name="firmwareFile"> Path of the firmware file. </param>
    public override void FirmwareUpdate(string firmwareFile)
    {
      // Starting an update needs a connected sensor; the native call returns while the work
      // continues in the background.
      if (m_ProxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      m_BrasatecFirmwareUpdateProxy.firmwareUpdate(firmwareFile);
    }

    /// <summary>
    /// Cancel the firmware update, if running.
    /// </summary>
    public override void CancelFirmwareUpdate()
    {
      // Cancelling also needs a connection, so a cancel after a disconnect throws instead of being
      // ignored.
      if (m_ProxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      m_BrasatecFirmwareUpdateProxy.cancelFirmwareUpdate();
    }

    #endregion

    #region Bridges

    /// <summary>
    /// C++ -> C# wraper for IFirmwareUpdateProgressListenerProxy.
    /// </summary>
    private class FirmwareProgressListener : IFirmwareUpdateProgressListenerProxy, IListenerBridge<ProgressEventArgs>
    {
      public IEventInvokeQueue<ProgressEventArgs> EventInvokeQueue { get; set; }
      public EventHandler<ProgressEventArgs> EventHandler { get; set; }

      /// <summary>
      /// Proxy implementation.
      /// Called when firmware update progress is updated. 
      /// </summary>
      /// <param name="progress">
      /// Percentage complete for the update. 
      /// This number is only returned during certain code points, it should not be assumed 
      /// that this value will go from 1 - to 100, instead it will only update a specific intervals. 
      /// A value value of 100 guarantees finish.
      /// </param>
      public override void onFirmwareUpdateProgress(int progress)
      {
        // No queue means the bridge is not attached yet, so progress values reported before that
        // are discarded.
        if (EventInvokeQueue == null)
          return;
        
        // Progress is passed on unchanged; only 100 marks completion, and intermediate steps can
        // skip values.
        EventInvokeQueue.Enqueue(new ProgressEventArgs(progress));
      }
    }
    #endregion
  }
}
