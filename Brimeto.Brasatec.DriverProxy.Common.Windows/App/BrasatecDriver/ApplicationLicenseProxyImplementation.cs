/*
 * Adapts application license objects to the wrapper license proxy interfaces by forwarding each
 * query to the wrapped license. ApplicationLicenseAdapter covers the plain license.
 * ApplicationLicenseV2Adapter also exposes the Brimeto id, the encrypted license lookup and
 * license-file change notifications. For those notifications, the V2 constructor builds a
 * PlainEventRelay from three delegates: one attaches an EventHandler to the license's
 * LicenseFileChangedNotification event, one detaches it, and one calls onLicenseChangedEvent on a
 * listener. Neither adapter reads getLicenseType from the license; each returns its own constant.
 */
using System;
using Brimeto.Brasatec;
using Wrapper = Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class ApplicationLicenseAdapter : Wrapper.IApplicationLicenseProxy
    {
        /// <summary>
        /// Stored as given without a null check, so a null license only fails with a
        /// NullReferenceException when a getter is first called.
        /// </summary>
        private readonly global::Brimeto.Brasatec.IApplicationLicense applicationLicense;
    
        public ApplicationLicenseAdapter(global::Brimeto.Brasatec.IApplicationLicense applicationLicense)
        {
            this.applicationLicense = applicationLicense;
        }
        public override string getApplicationId()
        {
            return this.applicationLicense.ApplicationId;
        }

        public override string getHostSerialNumber()
        {
            return this.applicationLicense.HostSerialNumber;
        }
    
        public override bool isGNSSAdvancedAllowed()
        {
            return this.applicationLicense.IsGNSSAdvancedAllowed();
        }

        public override bool isSensorDriverAllowed(string sensorModel)
        {
            return this.applicationLicense.IsSensorDriverAllowed(sensorModel);
        }

        public override bool isTotalStationAdvancedAllowed()
        {
            return this.applicationLicense.IsTotalStationAdvancedAllowed();
        }

        /// <summary>
        /// Always reports V1 for this adapter, whatever license object was wrapped; the V2 adapter
        /// reports V2.
        /// </summary>
        public override Wrapper.LicenseTypeProxy getLicenseType()
        {
            return Wrapper.LicenseTypeProxy.LicenseType_V1;
        }
    }

    /// <summary>
    /// Presents a version 2 license, adding the Brimeto id, encrypted license and license-file
    /// change notifications.
    /// </summary>
    internal class ApplicationLicenseV2Adapter : Wrapper.IApplicationLicenseV2Proxy
    {
        private readonly IApplicationLicenseV2 applicationLicense;
        /// <summary>
        /// Bridges proxy listeners, which are not EventHandler delegates, to the license's .NET
        /// event, using the add, remove and delivery methods passed in the constructor.
        /// </summary>
        private readonly PlainEventRelay<Wrapper.ILicenseChangedEventListenerProxy> licenseCallbackWrapper;

        public ApplicationLicenseV2Adapter(global::Brimeto.Brasatec.IApplicationLicenseV2 applicationLicense)
        {
            this.applicationLicense = applicationLicense;
            // The relay is created once per adapter, so all listeners added through this adapter
            // share the same relay and event hookup.
            licenseCallbackWrapper = new PlainEventRelay<Wrapper.ILicenseChangedEventListenerProxy>(ApplicationLicenseOnAddLicenseFileChangedListener, ApplicationLicenseOnRemoveLicenseFileChangedListener, OnEvent);
        }

        public override string getApplicationId()
        {
            return this.applicationLicense.ApplicationId;
        }

        public override string getHostSerialNumber()
        {
            return this.applicationLicense.HostSerialNumber;
        }

        public override bool isGNSSAdvancedAllowed()
        {
            return this.applicationLicense.IsGNSSAdvancedAllowed();
        }

        public override bool isSensorDriverAllowed(string sensorModel)
        {
            return this.applicationLicense.IsSensorDriverAllowed(sensorModel);
        }

        public override bool isTotalStationAdvancedAllowed()
        {
            return this.applicationLicense.IsTotalStationAdvancedAllowed();
        }

        public override Wrapper.LicenseTypeProxy getLicenseType()
        {
            // Fixed to V2, matching the extra members this adapter implements.
            return Wrapper.LicenseTypeProxy.LicenseType_V2;
        }

        public override void addLicenseFileChangedNotificationCallback(Wrapper.ILicenseChangedEventListenerProxy listener)
        {
            // Goes through the relay rather than the event directly, because the listener is a
            // proxy object and must be wrapped before it can be attached.
            licenseCallbackWrapper.Subscribe(listener);
        }

        public override void removeLicenseFileChangedNotificationCallback(Wrapper.ILicenseChangedEventListenerProxy listener)
        {
            // Removal also goes through the relay, which is the only place that knows how this
            // listener was attached.
            licenseCallbackWrapper.Unsubscribe(listener);
        }

        public override string getBrimetoId()
        {
            return this.applicationLicense.BrimetoId;
        }

        public override string getEncryptedLicense(string applicationId)
        {
            return this.applicationLicense.GetEncryptedLicense(applicationId);
        }

        /// <summary>
        /// Handed to the relay as its attach step; the EventHandler comes from the relay, not from
        /// a caller.
        /// </summary>
        private void ApplicationLicenseOnAddLicenseFileChangedListener(EventHandler method)
        {
            this.applicationLicense.LicenseFileChangedNotification += method;
        }

        private void ApplicationLicenseOnRemoveLicenseFileChangedListener(EventHandler method)
        {
            this.applicationLicense.LicenseFileChangedNotification -= method;
        }

        /// <summary>
        /// Handed to the relay as its delivery step; no event arguments are passed on, so a
        /// listener only learns that the license file changed.
        /// </summary>
        private static void OnEvent(Wrapper.ILicenseChangedEventListenerProxy listener)
        {
            listener.onLicenseChangedEvent();
        }
    }
}
