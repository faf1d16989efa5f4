/*
 * Base for a GNSS satellite interface. Subclasses do the device work: get and set the mask, start
 * and stop streaming, enable single satellites, reset tracking and list supported types. This
 * class builds everything else on those abstract calls. Each Begin/End pair hands the matching
 * synchronous method to AsyncHelper, so an End call must get the IAsyncResult that its own Begin
 * returned. Subclasses report progress by assigning CurrentStreamingState, which raises
 * StreamingStateChanged, and deliver data through OnSatellitesUpdate, which raises
 * SatellitesUpdate.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public abstract class BrasatecSatellitesBase : IBrasatecSatellites
    {
        public event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        private StreamingState _currentStreamingState;
        
        protected BrasatecSatellitesBase()
        {
            // The field is set directly rather than through the property. Starting as
            // Uninitialized therefore raises no StreamingStateChanged event.
            _currentStreamingState = StreamingState.Uninitialized;
        }

        public StreamingState CurrentStreamingState 
        { 
            get
            {
                return _currentStreamingState;
            } 
            // Only subclasses can assign this. Every assignment raises StreamingStateChanged with
            // this object as sender, even when the new state equals the old one.
            protected set 
            { 
                _currentStreamingState = value;
                OnStreamingStateChanged( this, new StreamingStateChangedEventArgs( value ) );
            } 
        }

        private void OnStreamingStateChanged( object sender, StreamingStateChangedEventArgs e )
        {
            // Copying the delegate to a local first means a handler removed on another thread
            // between the null check and the call cannot cause a NullReferenceException.
            var handler = StreamingStateChanged;
            if ( handler != null ) handler( sender, e );
        }

        public abstract IEnumerable<SatelliteMaskParameterType> ListSupportedSatelliteMaskParameterTypes();

        public abstract ISatelliteMaskParameter CreateSatelliteMaskParameter( SatelliteMaskParameterType satelliteMaskParameterType );

        public abstract SatelliteMask GetSatelliteMask();
        public abstract void SetSatelliteMask( SatelliteMask satelliteMask );
        public abstract void StartSatelliteStreaming();
        public abstract void StopSatelliteStreaming();
        public abstract void SetSatelliteEnabled( ISatellite satellite, bool enabled );
       
        /// <summary>
        /// A subclass that overrides this field-like event gets its own handler storage.
        /// OnSatellitesUpdate reads this class's field, so it would not reach handlers added
        /// through such an override.
        /// </summary>
        public virtual event EventHandler<SatelliteUpdateEventArgs> SatellitesUpdate;
        /// <summary>
        /// Calls ListSupportedSatelliteMaskParameterTypes on every check, so the answer always
        /// follows whatever list the subclass currently returns.
        /// </summary>
        public virtual bool IsSupported( SatelliteMaskParameterType saelliteMaskParameterType )
        {
            return ListSupportedSatelliteMaskParameterTypes().Contains( saelliteMaskParameterType );
        }

        #region Async Get/Set SatelliteMask

        /// <summary>
        /// Runs GetSatelliteMask through AsyncHelper. EndGetSatelliteMask hands back the mask it
        /// returned, and the overload without state passes null.
        /// </summary>
        public virtual IAsyncResult BeginGetSatelliteMask( AsyncCallback callback, object state )
		{
			return AsyncHelper.BeginMethod<SatelliteMask>( GetSatelliteMask, callback, state );
		}

		public virtual IAsyncResult BeginGetSatelliteMask( AsyncCallback callback)
		{
			return this.BeginGetSatelliteMask( callback, null );
		}

		public virtual SatelliteMask EndGetSatelliteMask( IAsyncResult asyncResult )
		{
			return AsyncHelper.EndMethod<SatelliteMask>( asyncResult );
		}

		/// <summary>
		/// SetSatelliteMask returns nothing, so the generic argument here goes with the mask passed
		/// in. For the same reason, EndSetSatelliteMask uses the non-generic EndMethod.
		/// </summary>
		public virtual IAsyncResult BeginSetSatelliteMask( SatelliteMask satelliteMask ,AsyncCallback callback, object state )
		{
			return AsyncHelper.BeginMethod<SatelliteMask>( SetSatelliteMask, satelliteMask, callback, state );
		}

		public virtual IAsyncResult BeginSetSatelliteMask( SatelliteMask satelliteMask, AsyncCallback callback)
		{
			return this.BeginSetSatelliteMask( satelliteMask, callback, null );
        }

        public virtual void EndSetSatelliteMask( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
        }
		#endregion

        #region Async Start/Stop SatelliteStreaming
		/// <summary>
		/// Starting and stopping only wrap the subclass methods. Any change of streaming state is
		/// reported by the subclass through CurrentStreamingState, not by these wrappers.
		/// </summary>
		public virtual IAsyncResult BeginStartSatelliteStreaming( AsyncCallback callback, object state )
		{
			return AsyncHelper.BeginMethod( StartSatelliteStreaming, callback, state );
		}

        public virtual IAsyncResult BeginStartSatelliteStreaming( AsyncCallback callback )
		{
            return this.BeginStartSatelliteStreaming( callback, null );
		}

        public virtual void EndStartSatelliteStreaming( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
        }
		
		public virtual IAsyncResult BeginStopSatelliteStreaming( AsyncCallback callback, object state )
		{
			return AsyncHelper.BeginMethod( StopSatelliteStreaming, callback, state );
		}

        public virtual IAsyncResult BeginStopSatelliteStreaming( AsyncCallback callback )
		{
            return this.BeginStopSatelliteStreaming( callback, null );
		}

        public virtual void EndStopSatelliteStreaming( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
        }

		#endregion
        
        #region Async Enable/Disable Satellite
		/// <summary>
		/// The satellite and the flag are both stored with the call and passed to
		/// SetSatelliteEnabled when AsyncHelper runs it.
		/// </summary>
		public virtual IAsyncResult BeginSetSatelliteEnabled( ISatellite satellite, bool enabled, AsyncCallback callback, object state )
		{
			return AsyncHelper.BeginMethod<ISatellite, bool>( SetSatelliteEnabled, satellite, enabled, callback, state );
		}

        public virtual IAsyncResult BeginSetSatelliteEnabled( ISatellite satellite, bool enabled, AsyncCallback callback )
		{
            return this.BeginSetSatelliteEnabled( satellite, enabled, callback, null );
		}

        public virtual void EndSetSatelliteEnabled( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
		}
		#endregion
		 
        /// <summary>
        /// Overload for satellite systems. Like the mask-parameter check, it searches the
        /// subclass's ListSupportedSatelliteTypes on every call.
        /// </summary>
        public virtual bool IsSupported( SatelliteType satelliteType )
        {
            return ListSupportedSatelliteTypes().Contains( satelliteType );
        }

        public abstract IEnumerable<SatelliteType> ListSupportedSatelliteTypes();
        public abstract void ResetSatelliteTracking();

        #region Async ResetSatelliteTracking

        /// <summary>
        /// Same pattern as the streaming wrappers: pass the returned IAsyncResult to
        /// EndResetSatelliteTracking.
        /// </summary>
        public virtual IAsyncResult BeginResetSatelliteTracking( AsyncCallback callback, object state )
        {
            return AsyncHelper.BeginMethod( ResetSatelliteTracking, callback, state );
        }

        public virtual IAsyncResult BeginResetSatelliteTracking( AsyncCallback callback )
        {
            return this.BeginResetSatelliteTracking( callback, null );
        }

        public virtual void EndResetSatelliteTracking( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
        }
        #endregion

        /// <summary>
        /// Subclasses call this for each new set of satellite data. It wraps the container in event
        /// args with this object as sender, and does nothing when no handler is attached.
        /// </summary>
        protected void OnSatellitesUpdate( ISatelliteContainer container )
        {
            var handler = SatellitesUpdate;
            if ( handler != null ) handler( this, new SatelliteUpdateEventArgs( container ) );
        }

        /// <summary>
        /// Reports the GNSS satellites interface type for every subclass.
        /// </summary>
        public Brimeto.Brasatec.InterfaceType InterfaceType
		{
			get
			{
				return Brimeto.Brasatec.Interfaces.Gnss.InterfaceTypeGnss.Satellites;
			}
		}
    }
}
