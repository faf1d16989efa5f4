/*
 * Wraps a native XNP client link to a supervisor-managed device. The methods here create and
 * activate the link, register the client with the supervisor, unlock access levels, and then frame
 * requests and events as FiHeader-prefixed byte buffers for XnpClientApi. Replies and server
 * events come back as raw buffers; the header is parsed first, and the rest becomes either a
 * protocol object or a GenericError result. Several boolean flags (connect requested, connect in
 * progress, link up, registered, active link) are shared by Connect, Disconnect, the native
 * connect callback and the thread-pool reconnect loop; ConnectionState is derived from them and
 * raises ConnectionEvent when it changes. Connect has to succeed before SendRequest is useful, and
 * connect, reconnect, request sending and event sending run under one static lock shared by every
 * instance.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Xnp.Wrapper.Helpers;
using Brimeto.Xnp.Wrapper.Reflection;
using Brimeto.Xnp.XnpClient.Interop;

namespace Brimeto.Xnp.Wrapper
{
    internal abstract partial class XnpClientHandlerBase : IXnpClientBase, IDisposable, IXnpClientInternal, IXnpClientDebug, IXnpClientProtocolHandler, IXnpClientTest, IXnpTraffic
    {
        #region exception classes

        /// <summary>
        /// Thrown only by ThrowIfCanceled after CancelConnect has set the cancel flag. Connect and
        /// callReconnect catch it and return an Aborted result instead, so it does not reach their
        /// callers.
        /// </summary>
        protected class ConnectionCanceledException : Exception
        {
            public ConnectionCanceledException() { }
        }

        #endregion exception classes

        #region fields

        /// <summary>
        /// Request timeout written into the header when UseInfiniteTimeoutOnRequest is off and the
        /// request has no nonzero DefaultTimeOut; TimeoutOffset is added afterwards.
        /// </summary>
        private const ushort RequestTimeout = 2;
        /// <summary>
        /// Event counterpart of RequestTimeout, used by sendEvent under the same rules.
        /// </summary>
        private const ushort EventTimeout = 5;

        /// <summary>
        /// Set after the first Dispose call, so only the first call, explicit or from the
        /// finalizer, reaches DisconnectLink.
        /// </summary>
        private bool mRecursDisposeGuard;
        private readonly SupervisorHandler mSupervisor;
        /// <summary>
        /// Set by CancelConnect and cleared only at the start of Connect. ThrowIfCanceled checks it
        /// between connect steps and inside the reconnect loop, so a leftover cancel also stops
        /// later reconnects until the next Connect.
        /// </summary>
        private bool mConnectCancelled;
        /// <summary>
        /// True from the moment Connect accepts a call until Disconnect. It blocks a second
        /// Connect, keeps reconnects alive, and makes ConnectionLost report LinkDown rather than
        /// Disconnected while the link is down.
        /// </summary>
        private bool mConnectActive;
        /// <summary>
        /// True only while Connect runs its link and registration steps. OnConnect(uint) checks it
        /// so that a link-up notification raised during Connect does not queue a concurrent
        /// reconnect.
        /// </summary>
        private bool mConnectInProgress;
        /// <summary>
        /// Set by ConnectLink and by the link-up callback, cleared by DisconnectLink and the
        /// link-lost callback. SendRequest and sendEvent refuse to send while it is false.
        /// </summary>
        private bool mLinkUp;
        /// <summary>
        /// True after a successful supervisor registration. While it is false, every request except
        /// the two registration requests is refused, and Disconnect skips the unregister request.
        /// </summary>
        private bool mActiveLocalRegistration;
        /// <summary>
        /// Set only when Connect or a reconnect finishes with an Ok result; exposed as IsConnected
        /// and cleared by Disconnect or by link loss.
        /// </summary>
        private bool mActiveLink;
        private XnpConnectionState mConnectionState;
        /// <summary>
        /// Client address returned by XnpActivateLink in ConnectLink; DisconnectLink resets it to
        /// 0.
        /// </summary>
        private ushort mAddress;
        private bool mUseInfiniteTimeoutOnRequest;
        /// <summary>
        /// The native callback delegates are created once and kept in readonly fields, so they stay
        /// referenced from managed code for as long as this object lives and the native layer may
        /// call them.
        /// </summary>
        private readonly XnpClientApi.XnpEventCallback m_XnpEventCallback;
        private readonly XnpClientApi.XnpConnectCallback m_XnpConnectCallback;
        /// <summary>
        /// Raw network-layer callbacks kept in fields by SetRawCallbacks, which keeps them
        /// referenced after they are handed to the native layer.
        /// </summary>
        private XnpClientApi.XnpRawReceiveCallback m_NetLayerRxCallback;
        private XnpClientApi.XnpRawSendCallback m_NetLayerTxCallback;
        /// <summary>
        /// Traces every request, response, client event and server event, and holds the trace file
        /// settings exposed by the trace properties.
        /// </summary>
        private readonly XnpClientTraceHandler mTraceHandler;
        /// <summary>
        /// Level read by unlockInstrumentInternal. UnlockInstrument and ConnectTestConnection set
        /// it before the unlock steps run, and it keeps its value afterwards.
        /// </summary>
        protected InstrumentAccessLevel AccessLevel;
        /// <summary>
        /// Added to every request and event timeout; copied from XnpLinkInfo.TimeoutOffset once
        /// ConnectLink has activated the link.
        /// </summary>
        private ushort mTimeoutInfo;
        /// <summary>
        /// Multicast delegates behind ConnectionEvent and DeviceEvent, replaced atomically by the
        /// custom event accessors.
        /// </summary>
        private XnpConnectionEventHandler mConnectionEventHandler;
        private XnpDeviceEventHandler mDeviceEventHandler;
        /// <summary>
        /// Ping time passed to CreateLink and SwitchTo instead of the default 9000, but only while
        /// mUsePingOverride is true.
        /// </summary>
        private uint mOverridePingTime;
        private bool mUsePingOverride;
        /// <summary>
        /// Receives the new handle from CreateLink by reference during ConnectLink, holds it until
        /// activation succeeds, and is then reset to 0.
        /// </summary>
        private uint mCreatedLinkHandle;
        private readonly string mName = string.Empty;

        #endregion fields

        #region constructors

        /// <summary>
        /// Creates the native callback delegates and the supervisor and trace handlers once, each
        /// bound to this instance. No link exists until ConnectLink runs.
        /// </summary>
        protected XnpClientHandlerBase( string clientName )
        {
            mUseInfiniteTimeoutOnRequest = false;

            mName = clientName;

            m_XnpEventCallback = new XnpClientApi.XnpEventCallback( this.OnServerEvent );
            m_XnpConnectCallback = new XnpClientApi.XnpConnectCallback( this.OnConnect );

            mSupervisor = new SupervisorHandler( this );

            mTraceHandler = new XnpClientTraceHandler( this );
        }

        /// <summary>
        /// Runs only if Dispose() was not called, since Dispose() suppresses finalization; it still
        /// disconnects the native link.
        /// </summary>
        ~XnpClientHandlerBase()
        {
            Dispose( false );
        }

        #endregion constructors

        #region IXnpClientBase members

        #region properties

        public virtual string Name { get { return mName; } }
        public virtual ushort Address { get { return mAddress; } }

        /// <summary>
        /// Reflects mActiveLink, so it becomes true only after the whole Connect or reconnect
        /// sequence returned Ok, not merely when the native link is up.
        /// </summary>
        public virtual Boolean IsConnected { get { return mActiveLink; } }

        /// <summary>
        /// The private setter calls OnConnectionStateChanged only on a real change, so repeated
        /// ConnectionLost calls that compute the same state raise no event.
        /// </summary>
        public virtual XnpConnectionState ConnectionState
        {
            get
            {
                return mConnectionState;
            }
            private set
            {
                if( mConnectionState != value )
                {
                    mConnectionState = value;
                    OnConnectionStateChanged();
                }
            }
        }

        public virtual IXnpSupervisorDeviceHandler SupervisorHandler { get { return mSupervisor; } }

        public virtual ushort TimeoutOffset
        {
            get { return mTimeoutInfo; }
            private set { mTimeoutInfo = value; }
        }

        #endregion properties

        #region methods

        /// <summary>
        /// Same as the flags overload with flags set to 0.
        /// </summary>
        public virtual IRequestInfo RegisterClientToSupervisor( out RegisterClientToSupervisor2_Response resRegister2 )
        {
            return RegisterClientToSupervisor( 0, out resRegister2 );
        }

        /// <summary>
        /// Tries RegisterClientToSupervisor2 first and sends the older registration request only if
        /// that fails. On success it marks the client registered and stores the supervisor serial
        /// from the response that produced the success. The cancel check on each side aborts a
        /// connect in progress.
        /// </summary>
        public virtual IRequestInfo RegisterClientToSupervisor( UInt32 flags, out RegisterClientToSupervisor2_Response resRegister2 )
        {
            IRequestInfo requestInfo;
            RegisterClientToSupervisor_Response resRegister = null;
            RegisterClientToSupervisor2_Request reqRegister2;

            ThrowIfCanceled();

            reqRegister2 = new RegisterClientToSupervisor2_Request( flags, 0, Name );
            requestInfo = SupervisorHandler.SendRequest( reqRegister2, out resRegister2 );

            // Fallback for a supervisor that does not answer the newer request with Ok;
            // resRegister stays null unless this branch runs.
            if( !requestInfo.IsOk )
            {
                RegisterClientToSupervisor_Request reqRegister = new RegisterClientToSupervisor_Request( Name );
                requestInfo = SupervisorHandler.SendRequest( reqRegister, out resRegister );
            }

            if( requestInfo.IsOk )
            {
                mActiveLocalRegistration = true;

                // resRegister is checked first because a non-null value means the fallback request
                // succeeded; otherwise the serial comes from the second-generation response.
                if( resRegister != null )
                {
                    mSupervisor.SetSerialNumber( resRegister.SupervisorSerial );
                }
                else if( resRegister2 != null )
                {
                    mSupervisor.SetSerialNumber( resRegister2.SupervisorInstance.Serial );
                }
            }

            // A cancel that arrives while the registration round trip is in flight takes effect
            // here, before any later connect step runs.
            ThrowIfCanceled();

            return requestInfo;
        }

        public virtual IRequestInfo UnlockInstrument( InstrumentAccessLevel accessLevel )
        {
            // The default callback returns 0 for any level and seed, so the unlock code sent is 0.
            AccessLevelCallback callback = ( level, seed ) => { return 0; };
            return this.UnlockInstrument( accessLevel, callback );
        }

        public virtual IRequestInfo UnlockInstrument( InstrumentAccessLevel accessLevel, AccessLevelCallback accessLevelCallback )
        {
            // The level is stored in the shared AccessLevel field rather than passed on, because
            // unlockInstrumentInternal reads it from there.
            this.AccessLevel = accessLevel;
            return this.unlockInstrumentInternal( accessLevelCallback );
        }

        /// <summary>
        /// Gets the lock code for AccessLevel from the supervisor, passes it with the level to the
        /// callback to get the unlock code, and then sends UnlockAccessLevel with that code. The
        /// callback runs only when the lock code request returned Ok.
        /// </summary>
        private IRequestInfo unlockInstrumentInternal( AccessLevelCallback accessLevelCallback )
        {
            IRequestInfo result;

            // Locked cannot be used as an unlock target; it returns a Failed result with error 0
            // and sends nothing.
            if( this.AccessLevel != InstrumentAccessLevel.Locked )
            {
                // get the lock code for the requested access level
                uint lockCode;
                result = this.SupervisorHandler.GetUnlockAccessCode( this.AccessLevel, out lockCode );

                // compute the unlock code based on provided lock code
                uint unlockCode = 0;

                if( result.IsOk )
                {
                    unlockCode = accessLevelCallback.Invoke( this.AccessLevel, lockCode );
                }

                // finally, unlock the instrument with the computed unlock code
                result = this.SupervisorHandler.UnlockAccessLevel( this.AccessLevel, unlockCode );
            }
            else
            {
                // impossible to unlock with level "locked" - any other level does unlock the instrument
                result = new RequestInfo( RequestStatus.Failed, new GenericError( 0, "Attempting to unlock instrument with access level = Locked." ) );
            }

            return result;
        }

        /// <summary>
        /// The base version returns 0 for any lock code; derived classes can override it.
        /// </summary>
        protected virtual uint LockCodeToUnlockCode( uint lockCode )
        {
            return 0; // default implementation is returning 0
        }

        // shared reconnect and connect code - no user API, used by the reconnect handling
        private IRequestInfo stdConnect( Boolean reconnect )
        {
            // Runs the three-argument stdConnect with an unlock callback that returns 0 and no
            // PIN/PUK callback, so a reconnect repeats the connect sequence without asking the
            // user.
            AccessLevelCallback callback = (level, seed) => { return 0; };
            return this.stdConnect( reconnect, callback, null );
        }


        /// <summary>
        /// Forwards with a null PIN/PUK callback to the overload that supplies the zero-returning
        /// unlock callback.
        /// </summary>
        [Obsolete( "Method is deprecated, please use connect methods with PinPukCallback instead.")]
        public virtual IRequestInfo Connect( XnpLinkInfo linkInfo )
        {
            return this.Connect( linkInfo, ( PinPukCallback )null );
        }

        public virtual IRequestInfo Connect( XnpLinkInfo linkInfo, PinPukCallback pinPukCallback )
        {
            // Unlock callback that returns 0 for every level and seed; the PIN/PUK callback is
            // passed through unchanged.
            AccessLevelCallback callback = ( level, seed ) => { return 0; };
            return this.Connect( linkInfo, callback, pinPukCallback );
        }

        /// <summary>
        /// Creates and activates the link, runs the three-argument stdConnect and then the subclass
        /// OnConnect, all while holding the static lock. Exceptions do not propagate: a cancel
        /// becomes Aborted and any other exception becomes ProtocolError. A failed result triggers
        /// Disconnect; on success ConnectionLost recomputes the state, which becomes Connected.
        /// </summary>
        public IRequestInfo Connect( XnpLinkInfo linkInfo, AccessLevelCallback accessLevelCallback, PinPukCallback pinPukCallback )
        {
            #region check parameters and initialize internals

            IRequestInfo requestInfo;

            // A second call fails with error 1 until Disconnect clears mConnectActive, even if the
            // first attempt already failed.
            if( mConnectActive )
            {
                return new RequestInfo( RequestStatus.Failed, new GenericError( 1, "Connect already called." ) );
            }

            // Set before the try so that Disconnect, which returns at once while mConnectActive is
            // false, still cleans up after any failure below. mConnectInProgress suppresses
            // reconnects triggered by link-up callbacks during this sequence.
            mConnectActive = true;
            mConnectCancelled = false;
            mConnectInProgress = true;

            try
            {
                // mLockHandle is static, so holding it also blocks sends, events and reconnects of
                // every other handler instance until this sequence finishes.
                lock( mLockHandle )
                {
                    // create link to the remote device creating the communication pipe
                    ConnectLink( linkInfo );

                    // Cancel() was called ?
                    ThrowIfCanceled();

                    #region establish logic connection, client registration and optional device unlocking
                    requestInfo = this.stdConnect(false, accessLevelCallback, pinPukCallback);

                    if( requestInfo.IsOk )
                    {
                        requestInfo = OnConnect();
                    }
                    #endregion
                }

                // Set after the lock is released and only when both stdConnect and OnConnect
                // returned Ok.
                if( requestInfo.IsOk )
                {
                    mActiveLink = true;
                }
            }
            catch( ConnectionCanceledException )
            {
                // Exceptions thrown by ConnectLink, such as a failed CreateLink or a zero client
                // address, end up in the ProtocolError branch below with their message as error
                // text.
                requestInfo = new RequestInfo( RequestStatus.Aborted );
            }
            catch( Exception e )
            {
                requestInfo = new RequestInfo( RequestStatus.ProtocolError, new GenericError( 1, e.Message ) );
            }
            finally
            {
                // Cleared in every case, so later link-up notifications queue reconnects again.
                mConnectInProgress = false;
            }

            #endregion check parameters and initialize internals

            // connect failed
            if( !requestInfo.IsOk )
            {
                // Disconnect resets the flags, unregisters if registered and closes the link. Its
                // own Ok result is discarded, so the caller still sees the original failure.
                Disconnect();
            }
            else
            {
                // On success this recomputes ConnectionState from the flags; with mActiveLink set
                // it becomes Connected and raises ConnectionEvent if the state changed.
                ConnectionLost();
            }

            return requestInfo;
        }

        /// <summary>
        /// Only sets the flag; the running Connect or reconnect aborts at its next ThrowIfCanceled
        /// call. A second call before the next Connect returns Failed, because only Connect clears
        /// the flag.
        /// </summary>
        public virtual IRequestInfo CancelConnect()
        {
            if( !mConnectCancelled )
            {
                mConnectCancelled = true;
                return new RequestInfo( RequestStatus.Ok );
            }
            else
            {
                return new RequestInfo( RequestStatus.Failed );
            }
        }

        /// <summary>
        /// Called between connect steps and in the registration and reconnect code to turn a
        /// pending cancel into an exception that unwinds to the Aborted handling.
        /// </summary>
        protected void ThrowIfCanceled()
        {
            if( mConnectCancelled )
            {
                throw new ConnectionCanceledException();
            }
        }

        /// <summary>
        /// Returns Ok at once when no connect is active, so a repeated call does nothing. It always
        /// returns Ok, even when unregistering or deleting the connection fails.
        /// </summary>
        public virtual IRequestInfo Disconnect()
        {
            IRequestInfo requestInfo;

            if( !mConnectActive )
            {
                return new RequestInfo( RequestStatus.Ok );
            }

            // Cleared first so that a reconnect checking these flags stops, and so that the final
            // ConnectionLost reports Disconnected instead of LinkDown.
            mConnectActive = false;
            mActiveLink = false;

            // if a connect is in progress, cancel it before unregistering
            if( mConnectInProgress )
            {
                // A Connect running on another thread sees the flag at its next check and aborts.
                CancelConnect();
            }

            // Unregistering and deleting the supervisor connection need a live link. The
            // unregister response is ignored and the flag is cleared whatever it says.
            if( mLinkUp )
            {
                // unregister the client from the supervisor
                if( mActiveLocalRegistration )
                {
                    UnregisterClientFromSupervisor_Request reqUnregister = new UnregisterClientFromSupervisor_Request();
                    UnregisterClientFromSupervisor_Response resUnregister;
                    SupervisorHandler.SendRequest( reqUnregister, out resUnregister );
                    mActiveLocalRegistration = false;
                }

                try
                {
                    this.XnpDeleteConnection( this.SupervisorHandler.Address );
                }
                catch( Exception )
                {
                    // the link is torn down below regardless of the delete result
                }
            }

            // Cleared here as well for the case where the link was already down and the block
            // above did not run.
            mActiveLocalRegistration = false;

            // kill the link
            DisconnectLink();
            // With mActiveLink and mConnectActive both false and the link closed, ConnectionLost
            // sets the state to Disconnected.
            ConnectionLost();

            requestInfo = new RequestInfo( RequestStatus.Ok );
            return requestInfo;
        }

        #endregion methods

        #endregion IXnpClientBase members

        #region IXnpClientInternal members

  
        /// <summary>
        /// Each accessor takes a snapshot of the delegate, builds the combined or reduced delegate,
        /// and publishes it with CompareExchange only if the field still holds the snapshot. If
        /// another thread changed it in between, the loop retries with that thread's value, so
        /// concurrent subscriptions are not lost.
        /// </summary>
        public event XnpConnectionEventHandler ConnectionEvent
        {
            add
            {
                XnpConnectionEventHandler newHandler;
                XnpConnectionEventHandler oldHandler;
                XnpConnectionEventHandler temporaryHandler;

                oldHandler = mConnectionEventHandler;

                do
                {
                    temporaryHandler = oldHandler;
                    newHandler = ( XnpConnectionEventHandler )Delegate.Combine( temporaryHandler, value );
                    // CompareExchange returns the value the field held before the call; when that
                    // equals the snapshot, this thread's delegate was stored and the loop ends.
                    oldHandler = Interlocked.CompareExchange<XnpConnectionEventHandler>( ref mConnectionEventHandler, newHandler, temporaryHandler );
                }
                while( oldHandler != temporaryHandler );
            }
            remove
            {
                XnpConnectionEventHandler newHandler;
                XnpConnectionEventHandler oldHandler;
                XnpConnectionEventHandler temporaryHandler;

                oldHandler = mConnectionEventHandler;

                do
                {
                    temporaryHandler = oldHandler;
                    newHandler = ( XnpConnectionEventHandler )Delegate.Remove( temporaryHandler, value );
                    oldHandler = Interlocked.CompareExchange<XnpConnectionEventHandler>( ref mConnectionEventHandler, newHandler, temporaryHandler );
                }
                while( oldHandler != temporaryHandler );
            }
        }

        /// <summary>
        /// Same lock-free add and remove pattern as ConnectionEvent. Subscribers receive the parsed
        /// server events from notifyDeviceEvent.
        /// </summary>
        public event XnpDeviceEventHandler DeviceEvent
        {
            add
            {
                XnpDeviceEventHandler newHandler;
                XnpDeviceEventHandler oldHandler;
                XnpDeviceEventHandler temporaryHandler;

                oldHandler = mDeviceEventHandler;

                do
                {
                    temporaryHandler = oldHandler;
                    newHandler = ( XnpDeviceEventHandler )Delegate.Combine( temporaryHandler, value );
                    oldHandler = Interlocked.CompareExchange<XnpDeviceEventHandler>( ref mDeviceEventHandler, newHandler, temporaryHandler );
                }
                while( oldHandler != temporaryHandler );
            }
            remove
            {
                XnpDeviceEventHandler newHandler;
                XnpDeviceEventHandler oldHandler;
                XnpDeviceEventHandler temporaryHandler;

                oldHandler = mDeviceEventHandler;

                do
                {
                    temporaryHandler = oldHandler;
                    newHandler = ( XnpDeviceEventHandler )Delegate.Remove( temporaryHandler, value );
                    oldHandler = Interlocked.CompareExchange<XnpDeviceEventHandler>( ref mDeviceEventHandler, newHandler, temporaryHandler );
                }
                while( oldHandler != temporaryHandler );
            }
        }

        /// <summary>
        /// Checks the link and the registration, frames the request behind a new request header
        /// carrying the computed timeout, sends it through the native call under the static lock,
        /// and parses the reply in the same buffer. Failures before sending and parse errors come
        /// back as ProtocolError results; a request object that is not a DeviceFuncBase throws
        /// instead.
        /// </summary>
        public virtual IRequestInfo SendRequest( IRequestData requestData, int handle, UInt32 deviceAddress, out IResponseData responseData )
        {
            responseData = null;

            // The two registration requests are exempt because they are the ones sent before the
            // client is registered.
            Boolean registeredClientRequest = true;

            if( !mLinkUp )
            {
                String errorMessage = String.Format( "Can not send {0}, link is not connected.", requestData );
                return new RequestInfo( RequestStatus.ProtocolError, new GenericError( ( byte )0x01, errorMessage ) );
            }

            if( requestData is RegisterClientToSupervisor_Request || requestData is RegisterClientToSupervisor2_Request )
            {
                registeredClientRequest = false;
            }

            if( registeredClientRequest )
            {
                if( !mActiveLocalRegistration )
                {
                    String errorMessage = String.Format( "Can not send {0}, client is not registered to the supervisor!", requestData );
                    return new RequestInfo( RequestStatus.ProtocolError, new GenericError( ( byte )0x01, errorMessage ) );
                }
            }

            DeviceFuncBase request = requestData as DeviceFuncBase;

            if( request == null )
            {
                throw new Exception( "SendRequest: Invalid request object." );
            }

            // Timeout choice: the maximum value when the infinite-timeout option is on, otherwise
            // the request's DefaultTimeOut if it is nonzero, otherwise RequestTimeout.
            TU16 timeOut = ( TU16 )RequestTimeout;

            if( UseInfiniteTimeoutOnRequest )
            {
                timeOut = ( TU16 )UInt16.MaxValue;
            }
            else
            {
                if( requestData is DeviceMethodBase )
                {
                    if( ( UInt16 )( requestData as DeviceMethodBase ).DefaultTimeOut != 0 )
                    {
                        timeOut = ( requestData as DeviceMethodBase ).DefaultTimeOut;
                    }
                }
            }

            // Adds TimeoutOffset without overflowing 16 bits. With a timeout of 2 and an offset of
            // 10 the header gets 12. With 65530 and an offset of 10, 65530 is above 65535 - 10 =
            // 65525, so the value is clamped to 65535.
            if( ( UInt16 )timeOut > ( UInt16.MaxValue - TimeoutOffset ) )
            {
                timeOut = ( TU16 )UInt16.MaxValue;
            }
            else
            {
                timeOut = ( TU16 )( UInt16 )( ( UInt16 )timeOut + TimeoutOffset );
            }

            // The handle is narrowed to TU8 by newRequestFiHeader, so only its low byte travels in
            // the header.
            FiHeader fiHeader = newRequestFiHeader( request.Func_InterfaceId, request.Func_Id, timeOut, handle );
            FiHeader responseHeader = new FiHeader();

            // prepare request stream as per header
            using( MemoryStream txStream = new MemoryStream() )
            using( BinaryWriter txStreamWriter = new BinaryWriter( txStream ) )
            {
                // The header is written first, then the request body; the buffer handed to the
                // native call is exactly these bytes.
                ICalrivoTypeSerialize[] serializeables = new ICalrivoTypeSerialize[2] { fiHeader, request };
                foreach( var s in serializeables )
                {
                    if( s != null )
                    {
                        s.ToBinaryStream( txStreamWriter );
                    }
                }

                byte[] txBuffer = txStream.ToArray();

                // invoke serialization, transmission and deserialization of response data phase
                int responseLength = 0;
                // Receive buffer of 65535 bytes; the native call reports through responseLength
                // how much of it holds the reply.
                byte[] rxBuffer = new byte[UInt16.MaxValue];
                XnpClientResult result;

                lock( mLockHandle )
                {
                    // Trace every request before sending it
                    mTraceHandler.HandleRequestSend( deviceAddress, fiHeader, request, txBuffer.Length, txBuffer );

                    // The last argument is 1 for a request from a registered client and 0 for the
                    // registration requests.
                    result = ( XnpClientResult )XnpClientApi.CallXnpSendRequest( LinkHandle, deviceAddress, txBuffer.Length, txBuffer, out responseLength, rxBuffer, ( registeredClientRequest ? 1 : 0 ) );

                    // Trace every response received
                    mTraceHandler.HandleResponseReceive( deviceAddress, responseLength, rxBuffer );
                }

                // A reply is parsed whenever responseLength is positive, even if the native result
                // is not Ok; the result is only examined inside the parsing.
                if( responseLength > 0 )
                {
                    using( MemoryStream rxStream = new MemoryStream( rxBuffer ) )
                    using( BinaryReader rxStreamReader = new BinaryReader( rxStream ) )
                    {
                        // read response header
                        responseHeader.ParseBinaryStream( rxStreamReader, 1 );

                        // check whether it's an success or error response
                        if( responseHeader.RequestStatus == RequestStatus.Ok )
                        {
                            // it's a success response
                            // parse response data
                            if( result == XnpClientResult.Ok )
                            {
                                // A null result means the header's interface and message ids match
                                // no type in the loaded protocol assemblies; the error lists the
                                // assembly names, for example "A, B".
                                DeviceFuncBase funcData = deserializeResponse( responseHeader, rxStreamReader );

                                if( funcData == null )
                                {
                                    string loadedAssemblies = string.Empty;
                                    foreach( var assembly in this.LoadedAssemblies )
                                    {
                                        if( loadedAssemblies.Length > 0 )
                                        {
                                            loadedAssemblies += ", ";
                                        }

                                        loadedAssemblies += assembly.GetName().Name;
                                    }

                                    string error = string.Format( "Parse error while parsing response, could not find message [{0}:{1}] in the loaded protocol assemblies <{2}>",
                                        responseHeader.InterfaceId, responseHeader.MessageId, loadedAssemblies );

                                    return new RequestInfo( RequestStatus.ProtocolError, new GenericError( ( byte )0x01, error ) );
                                }

                                // The reply must be consumed exactly; leftover or missing bytes
                                // after parsing become a ProtocolError that reports both
                                // positions.
                                if( rxStreamReader.BaseStream.Position == responseLength )
                                {
                                    if( funcData is IResponseData )
                                    {
                                        responseData = funcData as IResponseData;
                                        return new RequestInfo( responseHeader );
                                    }
                                    else
                                    {
                                        String errorMessage = String.Format( "Parse error while parsing response, funcData is not a IResponseData, func data is a {0}, header is {1}", funcData.Func_Name, responseHeader.Dump() );
                                        return new RequestInfo( RequestStatus.ProtocolError, new GenericError( ( byte )0x01, errorMessage ) );
                                    }
                                }
                                else
                                {
                                    String errorMessage = String.Format( "Parse error while parsing response, stream position ({0}) differs from response length ({1}) after parse.",
                                        rxStreamReader.BaseStream.Position, responseLength );

                                    return new RequestInfo( RequestStatus.ProtocolError, new GenericError( ( byte )0x01, errorMessage ) );
                                }
                            }
                        }

                        // it's an error response
                        GenericError errorData = new GenericError();

                        if( ( byte )responseHeader.DataOffset > 0 )
                        {
                            rxStreamReader.BaseStream.Position += ( byte )responseHeader.DataOffset;
                        }

                        if( responseLength > rxStreamReader.BaseStream.Position )
                        {
                            // parse error response
                            errorData.ParseBinaryStream( rxStreamReader, 1 );

                            if( rxStreamReader.BaseStream.Position == responseLength )
                            {
                                // Carries the device's own status and error together with the
                                // command handle from the reply header.
                                return new RequestInfo( responseHeader.RequestStatus, errorData, ( byte )responseHeader.CommandHandle );
                            }
                            else
                            {
                                String errorMessage = String.Format( "Parse error while parsing error response, stream position ({0}) differs from response length ({1}) after parse.",
                                    rxStreamReader.BaseStream.Position, responseLength );
                                return new RequestInfo( responseHeader.RequestStatus, new GenericError( ( byte )0x00, errorMessage ), ( byte )responseHeader.CommandHandle );
                            }
                        }
                        else
                        {
                            // No error payload is present. The error code is 0 when the native
                            // call succeeded and the native result cast to a byte otherwise.
                            if( result == XnpClientResult.Ok )
                            {
                                String errorMessage = "Parse failed, error response is missing.";
                                return new RequestInfo( RequestStatus.Failed, new GenericError( ( byte )0x00, errorMessage ), ( byte )responseHeader.CommandHandle );
                            }
                            else
                            {
                                String errorMessage = String.Format( "Parse of response failed, error response is missing. Return code: {0} {1}",
                                    result, XnpClientApi.ParseXnpClientResult( result ) );
                                return new RequestInfo( RequestStatus.Failed, new GenericError( ( byte )result, errorMessage ), ( byte )responseHeader.CommandHandle );
                            }

                        }
                    }
                }
                else
                {
                    // Nothing came back at all; the native result, cast to a byte, becomes the
                    // error code, and the command handle comes from an empty header.
                    String errorMessage = String.Format( "XnpClientApi.XnpSendRequest call failed. Code: {0} {1}",
                        result, XnpClientApi.ParseXnpClientResult( result ) );
                    return new RequestInfo( RequestStatus.Failed, new GenericError( ( byte )result, errorMessage ), ( byte )responseHeader.CommandHandle );
                }
            }
        }

        /// <summary>
        /// Sends a fire-and-forget event of type ClientEvent; no reply is read.
        /// </summary>
        public virtual IRequestInfo SendEvent( IEventData eventData, int handle,
                                               UInt32 deviceAddress )
        {
            return sendEvent( eventData, handle, deviceAddress, FiMessageType.ClientEvent );
        }

        /// <summary>
        /// Builds and sends an event like SendRequest does, but without the registration check and
        /// without waiting for a reply. The returned RequestInfo is built from the outgoing header
        /// and is replaced only when the native send fails.
        /// </summary>
        private IRequestInfo sendEvent( IEventData eventData, int handle,
                                        UInt32 deviceAddress, FiMessageType messageType )
        {
            if( !mLinkUp )
            {
                String errorMessage = String.Format( "Can not send {0}, link is not connected.", eventData );
                return new RequestInfo( RequestStatus.ProtocolError, new GenericError( ( byte )0x01, errorMessage ) );
            }

            // The as-cast gives null for any object that is not a DeviceFuncBase; the null check
            // after the timeout step then throws.
            DeviceFuncBase eventFunc = eventData as DeviceFuncBase;
            // Same timeout selection and 16-bit clamp as SendRequest, starting from EventTimeout
            // instead of RequestTimeout.
            TU16 timeOut = ( TU16 )EventTimeout;

            if( UseInfiniteTimeoutOnRequest )
            {
                timeOut = ( TU16 )UInt16.MaxValue;
            }
            else
            {
                if( eventData is DeviceMethodBase )
                {
                    if( ( UInt16 )(eventData as DeviceMethodBase).DefaultTimeOut != 0 )
                    {
                        timeOut = (eventData as DeviceMethodBase).DefaultTimeOut;
                    }
                }
            }

            if( ( UInt16 )timeOut > ( UInt16.MaxValue - TimeoutOffset ) )
            {
                timeOut = ( TU16 )UInt16.MaxValue;
            }
            else
            {
                timeOut = ( TU16 )( UInt16 )( ( UInt16 )timeOut + TimeoutOffset );
            }

            if( eventFunc == null )
            {
                throw new Exception( "XnpSendEvent: Invalid client event object." );
            }

            FiHeader fiHeader = null;

            // Only DeviceEvent and ClientEvent headers can be built here; any other type throws.
            if( messageType == FiMessageType.DeviceEvent )
            {
                fiHeader = newDeviceEventFiHeader( eventFunc.Func_InterfaceId, eventFunc.Func_Id, handle, ( UInt16 )timeOut );
            }
            else if( messageType == FiMessageType.ClientEvent )
            {
                fiHeader = newClientEventFiHeader( eventFunc.Func_InterfaceId, eventFunc.Func_Id, handle, ( UInt16 )timeOut );
            }
            else
            {
                throw new Exception( "XnpSendEvent: Unsupported message type." );
            }

            var result = new RequestInfo( fiHeader );

            ICalrivoTypeSerialize[] serializeables = new ICalrivoTypeSerialize[2] { fiHeader, eventFunc };
            // prepare request stream as per header
            using( MemoryStream txStream = new MemoryStream() )
            using( BinaryWriter txStreamWriter = new BinaryWriter( txStream ) )
            {
                foreach( var s in serializeables )
                {
                    if( s != null )
                    {
                        s.ToBinaryStream( txStreamWriter );
                    }
                }

                byte[] txBuffer = txStream.ToArray();

                // invoke serialization and transmission

                lock( mLockHandle )
                {
                    // Trace every event/request before sending it
                    mTraceHandler.HandleClientEventSend( deviceAddress, fiHeader, eventFunc, txBuffer.Length, txBuffer );

                    // The send runs under the static lock so its trace entry and the native call
                    // are not interleaved with other sends.
                    var xncrResult = ( XnpClientResult )XnpClientApi.CallXnpSendEvent( LinkHandle, deviceAddress, txBuffer.Length, txBuffer, 1 );

                    if( xncrResult != XnpClientResult.Ok )
                    {
                        String errorMessage = String.Format( "XnpClientApi.XnpSendEvent call failed: {0} {1}",
                            xncrResult, XnpClientApi.ParseXnpClientResult( xncrResult ) );
                        return new RequestInfo( RequestStatus.Failed, new GenericError( ( byte )xncrResult, errorMessage ) );
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Turns an exception from SetupXnpConnection into a ProtocolError result with the
        /// exception message, and returns a default RequestInfo otherwise.
        /// </summary>
        public virtual IRequestInfo SetupConnectionToDevice( UInt32 deviceAddress )
        {
            try
            {
                this.SetupXnpConnection( deviceAddress );
            }
            catch( Exception e )
            {
                return new RequestInfo( RequestStatus.ProtocolError, new GenericError( 0x01, e.Message ) );
            }

            return new RequestInfo();
        }

        /// <summary>
        /// Same exception-to-result conversion as SetupConnectionToDevice, applied to deleting the
        /// connection.
        /// </summary>
        public virtual IRequestInfo RemoveConnectionToDevice( UInt32 deviceAddress )
        {
            try
            {
                this.XnpDeleteConnection( deviceAddress );
            }
            catch( Exception e )
            {
                return new RequestInfo( RequestStatus.ProtocolError, new GenericError( ( byte )0x01, e.Message ) );
            }

            return new RequestInfo();
        }

        /// <summary>
        /// Zero means no usable link; DisconnectLink checks it, and ConnectLink sets it only once
        /// CreateLink has succeeded.
        /// </summary>
        public virtual UInt32 LinkHandle { get; private set; }

        public virtual Boolean UseInfiniteTimeoutOnRequest
        {
            get { return mUseInfiniteTimeoutOnRequest; }
            set { mUseInfiniteTimeoutOnRequest = value; }
        }

        /// <summary>
        /// The callbacks are stored in fields before they are handed to the native layer with the
        /// current LinkHandle. Called before ConnectLink, that handle is 0.
        /// </summary>
        public virtual void SetRawCallbacks( XnpClientApi.XnpRawReceiveCallback rawReceiveCallback, XnpClientApi.XnpRawSendCallback rawSendCallback )
        {
            this.m_NetLayerRxCallback = rawReceiveCallback;
            this.m_NetLayerTxCallback = rawSendCallback;

            XnpClientApi.CallSetRawCallbacks( LinkHandle, this.m_NetLayerRxCallback, this.m_NetLayerTxCallback );
        }

        /// <summary>
        /// These trace settings are stored in the trace handler, which ConnectLink initializes once
        /// the link exists.
        /// </summary>
        public Boolean AppendClientTrafficTrace
        {
            get { return mTraceHandler.AppendClientTrafficTrace; }
            set { mTraceHandler.AppendClientTrafficTrace = value; }
        }

        public virtual string ClientTrafficTraceFile
        {
            get { return mTraceHandler.ClientTrafficTraceFile; }
            set { mTraceHandler.ClientTrafficTraceFile = value; }
        }

        public Boolean AppendClientTrace
        {
            get { return mTraceHandler.AppendClientTrace; }
            set { mTraceHandler.AppendClientTrace = value; }
        }

        public String ClientTraceFile
        {
            get { return mTraceHandler.ClientTraceFile; }
            set { mTraceHandler.ClientTraceFile = value; }
        }

        #endregion IXnpClientInternal members

        #region IXnpClientDebug Members

        /// <summary>
        /// Sends through the same path as SendEvent but with a DeviceEvent header, so a client can
        /// send a device-type event.
        /// </summary>
        public virtual IRequestInfo SendDeviceEvent( IEventData eventData, int handle,
                                                     UInt32 toAddress )
        {
            return sendEvent( eventData, handle, toAddress, FiMessageType.DeviceEvent );
        }

        /// <summary>
        /// Read only when UsePingOverride is true, and then only by the next ConnectLink or
        /// SwitchLinkTo.
        /// </summary>
        public virtual UInt32 PingTime
        {
            get
            {
                return mOverridePingTime;
            }
            set
            {
                mOverridePingTime = value;
            }
        }

        public virtual Boolean UsePingOverride
        {
            get
            {
                return mUsePingOverride;
            }
            set
            {
                mUsePingOverride = value;
            }
        }

        /// <summary>
        /// The three trace callbacks are forwarded to the trace handler and stored there.
        /// </summary>
        public void SetTrafficCallback( XnpTrafficCallback cb )
        {
            mTraceHandler.SetTrafficCallback( cb );
        }

        public void SetIsTraceActiveCallback( XnpClientApi.XnpClientIsTraceActiveCallback cb )
        {
            mTraceHandler.SetIsTraceActiveCallback( cb );
        }

        public void SetTraceEventCallback( XnpClientApi.XnpClientTraceEventCallback cb )
        {
            mTraceHandler.SetTraceEventCallback( cb );
        }

        #endregion IXnpClientDebug Members

        #region IDisposable

        /// <summary>
        /// Suppresses finalization after disposing, so the finalizer does not run for an explicitly
        /// disposed instance.
        /// </summary>
        public virtual void Dispose()
        {
            Dispose( true );
            GC.SuppressFinalize( this );
        }

        /// <summary>
        /// Explicit disposal and finalization take the same path: they close the link once and then
        /// set the guard.
        /// </summary>
        protected virtual void Dispose( Boolean disposing )
        {
            if( !mRecursDisposeGuard )
            {
                DisconnectLink();
            }

            mRecursDisposeGuard = true;
        }
        #endregion IDisposable

        #region connection administration

        /// <summary>
        /// Maps the flags to a state: an active link gives Connected, a requested connect without a
        /// working link gives LinkDown, and anything else gives Disconnected. It runs after
        /// connect, disconnect and link loss.
        /// </summary>
        private void ConnectionLost()
        {
            if( IsConnected )
            {
                ConnectionState = XnpConnectionState.Connected;
            }
            else if( mConnectActive )
            {
                ConnectionState = XnpConnectionState.LinkDown;
            }
            else
            {
                ConnectionState = XnpConnectionState.Disconnected;
            }
        }

        #endregion connection administration



        #region Raw data tap

        /// <summary>
        /// Static, so one lock is shared by every handler instance in the process and serializes
        /// their connects, reconnects and sends.
        /// </summary>
        private static readonly object mLockHandle = new object();

        /// <summary>
        /// Native callback for events pushed by the server. It parses the header and then delivers
        /// either the deserialized message or an ErrorEvent to DeviceEvent subscribers; parse
        /// exceptions become ProtocolError events instead of escaping into the native caller.
        /// </summary>
        private void OnServerEvent( UInt32 deviceAddress, Int32 length, byte[] eventBuffer )
        {
            #region parse event header

            // The reader covers the whole buffer; length is used only for the position checks.
            BinaryReader eventReader = new BinaryReader( new MemoryStream( eventBuffer ) );
            FiHeader fiHeader = new FiHeader();

            try
            {
                fiHeader.ParseBinaryStream( eventReader, 1 );
            }
            catch( Exception e )
            {
                fiHeader.RequestStatus = RequestStatus.ProtocolError;

                this.notifyDeviceEvent( deviceAddress, fiHeader, new ErrorEvent( fiHeader, new GenericError( 0x00, e.Message ) ), length, eventBuffer );

                return;
            }

            #endregion parse event header

            // A message type not found in the loaded assemblies makes deserializeResponse return
            // null, and that null reaches subscribers as funcData.
            if( fiHeader.RequestStatus == RequestStatus.Ok )
            {
                // deserialize
                try
                {
                    var funcData = deserializeResponse( fiHeader, eventReader );
                    this.notifyDeviceEvent( deviceAddress, fiHeader, funcData, length, eventBuffer );
                }
                catch( Exception e )
                {
                    fiHeader.RequestStatus = RequestStatus.ProtocolError;

                    this.notifyDeviceEvent( deviceAddress, fiHeader, new ErrorEvent( fiHeader, new GenericError( 0x00, e.Message ) ), length, eventBuffer );
                }
            }
            else
            {
                #region parse error event

                // Error events carry a GenericError after the header; DataOffset bytes are skipped
                // first, as for error replies.
                GenericError errorData = new GenericError();

                if( ( byte )fiHeader.DataOffset > 0 )
                {
                    eventReader.BaseStream.Position += ( byte )fiHeader.DataOffset;
                }

                ErrorEvent errorEvent;

                if( length > eventReader.BaseStream.Position )
                {
                    try
                    {
                        // A parse failure is reported to subscribers at once with ProtocolError
                        // status and the exception message.
                        try
                        {
                            errorData.ParseBinaryStream( eventReader, 1 );
                        }
                        catch( Exception parseException )
                        {
                            fiHeader.RequestStatus = RequestStatus.ProtocolError;

                            this.notifyDeviceEvent( deviceAddress, fiHeader, new ErrorEvent( fiHeader, new GenericError( 0x00, parseException.Message ) ), length, eventBuffer );
                        }

                        // The payload must end exactly at length; otherwise the ErrorEvent reports
                        // both positions instead of the parsed error.
                        if( eventReader.BaseStream.Position == length )
                        {
                            errorEvent = new ErrorEvent( fiHeader, errorData );
                        }
                        else
                        {
                            string errorMessage = String.Format( "Parse error while parsing error event, stream position ({0}) differs from event length ({1}) after parse.",
                                eventReader.BaseStream.Position, length );
                            errorEvent = new ErrorEvent( fiHeader, new GenericError( 0x00, errorMessage ) );
                        }
                    }
                    catch( Exception e )
                    {
                        errorEvent = new ErrorEvent( fiHeader, new GenericError( 0x00, e.Message ) );
                    }
                }
                else
                {
                    string errorMessage = "Parse failed, error response is missing.";
                    errorEvent = new ErrorEvent( fiHeader, new GenericError( 0x00, errorMessage ) );
                }

                this.notifyDeviceEvent( deviceAddress, fiHeader, errorEvent, length, eventBuffer );

                #endregion parse error event
            }
        }

        /// <summary>
        /// Events are traced and delivered only while at least one DeviceEvent subscriber exists.
        /// </summary>
        private void notifyDeviceEvent( uint deviceAddress, FiHeader fiHeader, DeviceFuncBase funcData, int eventBufferLength, byte[] eventBuffer )
        {
            if( mDeviceEventHandler != null )
            {
                // trace events
                mTraceHandler.HandleServerEventReceive( deviceAddress, fiHeader, funcData, eventBufferLength, eventBuffer );

                // notify registered event handler
                mDeviceEventHandler( deviceAddress, fiHeader, funcData );
            }
        }

        /// <summary>
        /// Native link-status callback. A status of 0 clears the link, registration and active
        /// flags and updates the state if a connect is active. Any other status outside Connect
        /// marks the link up and queues callReconnect on the thread pool, so the callback returns
        /// without waiting for the lock or for the reconnect round trips.
        /// </summary>
        private void OnConnect( UInt32 connectionStatus )
        {
            if( connectionStatus == 0 )
            {
                // link is lost
                mLinkUp = false;
                mActiveLocalRegistration = false;
                mActiveLink = false;

                if( mConnectActive )
                {
                    ConnectionLost();
                }
            }
            else if( !mConnectInProgress )
            {
                mLinkUp = true;
                System.Threading.ThreadPool.QueueUserWorkItem( callReconnect );
            }
        }

        /// <summary>
        /// Repeats the connect sequence after the link comes back. It stops when the link is
        /// already active or no connect is wanted, retries while the result is Timeout and the link
        /// is still up, and calls OnReconnect after each Ok result.
        /// </summary>
        private void callReconnect( object threadState )
        {
            IRequestInfo requestInfo;

            try
            {
                lock( mLockHandle )
                {
                    // Checked under the lock so that a reconnect queued twice, or one racing
                    // Connect or Disconnect, does nothing once another path has finished.
                    if( mActiveLink || !mConnectActive )
                    {
                        return;
                    }

                    do
                    {
                        requestInfo = stdConnect( true );

                        ThrowIfCanceled();

                        if( requestInfo.IsOk )
                        {
                            requestInfo = OnReconnect();
                        }

                        ThrowIfCanceled();
                    }
                    while( requestInfo.Status == RequestStatus.Timeout && mLinkUp && mConnectActive );
                }
            }
            catch( ConnectionCanceledException )
            {
                requestInfo = new RequestInfo( RequestStatus.Aborted );
            }
            catch( Exception e )
            {
                requestInfo = new RequestInfo( RequestStatus.ProtocolError, new GenericError( 1, e.Message ) );
            }

            // If the result is Ok, or the link has dropped again, only the state is updated and
            // the next link-up callback restarts the cycle. Any other failure while a connect is
            // wanted ends in a full Disconnect.
            if( mConnectActive )
            {
                if( requestInfo.IsOk || !mLinkUp )
                {
                    if( requestInfo.IsOk )
                    {
                        mActiveLink = true;
                    }

                    ConnectionLost();
                    return;
                }

                Disconnect();
            }
        }

        /// <summary>
        /// The handler is copied into a local so a concurrent unsubscribe cannot set the field to
        /// null between the check and the call.
        /// </summary>
        protected virtual void OnConnectionStateChanged()
        {
            var connectionEventHandler = mConnectionEventHandler;
            if( connectionEventHandler != null )
            {
                connectionEventHandler( this, new XnpConnectionInfo( mConnectionState ) );
            }
        }

        #endregion Raw data tap

        #region request processing

        /// <summary>
        /// Asks the header for an empty message object of its type, skips DataOffset bytes when
        /// that stays inside the stream, and parses the payload only if bytes remain. Null means
        /// the type is unknown, and nothing is read in that case.
        /// </summary>
        private static DeviceFuncBase deserializeResponse( FiHeader fiHeader, BinaryReader reader )
        {
            DeviceFuncBase funcData;
            long funcDataEndPos;

            lock( reader )
            {
                funcData = fiHeader.GetDeviceFuncBase();

                if( funcData == null )
                {
                    return null;
                }

                if( ( byte )fiHeader.DataOffset > 0 )
                {
                    // With the reader at position p, the payload start is p + DataOffset; the jump
                    // is made only if that is less than the stream length, otherwise the position
                    // stays at p.
                    funcDataEndPos = reader.BaseStream.Position + ( byte )fiHeader.DataOffset;

                    if( funcDataEndPos < reader.BaseStream.Length )
                    {
                        reader.BaseStream.Position = funcDataEndPos;
                    }
                }

                if( reader.BaseStream.Position != reader.BaseStream.Length )
                {
                    funcData.ParseBinaryStream( reader, 1 );
                }

                return funcData;
            }
        }

        #endregion messages <-> binary stream serialization

        #region XnpClient proxy implementation

        /// <summary>
        /// Subclass hooks, called after the connect sequence returned Ok, from Connect and from
        /// each reconnect pass. A non-Ok result fails Connect, or makes callReconnect retry or
        /// disconnect.
        /// </summary>
        protected abstract IRequestInfo OnConnect();

        protected abstract IRequestInfo OnReconnect();

        #region XnpLink methods

        /// <summary>
        /// Connects to a Device using a communication link.
        /// </summary>
        /// <param name="connectionInfo">The connection info.</param>
        public virtual void ConnectLink( XnpLinkInfo connectionInfo )
        {
            // The current handle is copied into mCreatedLinkHandle, which CreateLink reads and
            // updates by reference. An existing link is closed before the new one is created.
            mCreatedLinkHandle = LinkHandle;
            uint clientAddress = mAddress;

            if( mLinkUp )
            {
                DisconnectLink();
            }

            UInt32 pingTime = 9000;

            if( UsePingOverride )
            {
                pingTime = PingTime;
            }

            // A nonzero result from CreateLink or from activation throws; Connect converts the
            // exception into a ProtocolError result.
            int result = connectionInfo.CreateLink( m_XnpEventCallback, m_XnpConnectCallback, ref mCreatedLinkHandle, pingTime );

            if( result != 0 )
            {
                throw new Exception( string.Format( "XnpClientApi.XnpCreateLink call failed: {0}", XnpClientApi.ParseXnpClientResult( result ) ) );
            }

            // LinkHandle is set before activation because the trace initialization below uses it.
            LinkHandle = mCreatedLinkHandle;

            mTraceHandler.InitClientTrafficTrace();
            mTraceHandler.InitClientTrace( LinkHandle );

            result = XnpClientApi.CallXnpActivateLink( mCreatedLinkHandle, connectionInfo.ConnectionTimeoutMs, ref clientAddress );

            if( result != 0 )
            {
                throw new Exception( string.Format( "XnpClientApi.XnpActivateLink call failed: {0}", XnpClientApi.ParseXnpClientResult( result ) ) );
            }

            // A zero client address counts as failure: LinkHandle is cleared and the exception
            // reaches Connect like the other link errors.
            if( clientAddress == 0 )
            {
                LinkHandle = 0;
                throw new Exception( string.Format( "XnpClientApi.XnpActivateLink call returned client address: {0}", clientAddress ) );
            }

            LinkHandle = mCreatedLinkHandle;
            mCreatedLinkHandle = 0;
            mAddress = ( ushort )clientAddress;
            // Address, TimeoutOffset and mLinkUp are taken over only after activation succeeded.
            TimeoutOffset = connectionInfo.TimeoutOffset;
            mLinkUp = true;
        }

        /// <summary>
        /// Switches to a new already-established communication link.
        /// </summary>
        /// <param name="newConnectionInfo">The new connection info.</param>
        /// <returns></returns>
        public virtual XnpClientResult SwitchLinkTo( XnpLinkInfo newConnectionInfo )
        {
            // Asks the link info to switch the existing handle, then polls ConnectionState every
            // 200 until it reads Connected or ConnectionTimeoutMs elapses. With a timeout of 1000
            // that is about five polls, after which NotConnected is returned. The state changes
            // through the callback path, not through this loop.
            UInt32 pingTime = 9000;

            if( UsePingOverride )
            {
                pingTime = PingTime;
            }

            XnpClientResult xncr = ( XnpClientResult )newConnectionInfo.SwitchTo( LinkHandle,
                                                                                   newConnectionInfo.ConnectionTimeoutMs,
                                                                                   pingTime );

            if( xncr != XnpClientResult.Ok )
            {
                return xncr;
            }

            // wait until the link reports a connected state or the timeout elapses

            System.Diagnostics.Stopwatch sw = new System.Diagnostics.Stopwatch();
            sw.Start();

            while( ConnectionState != XnpConnectionState.Connected && sw.ElapsedMilliseconds < newConnectionInfo.ConnectionTimeoutMs )
            {
                System.Threading.Thread.Sleep( 200 );
            }

            if( ConnectionState != XnpConnectionState.Connected )
            {
                return XnpClientResult.NotConnected;
            }

            return XnpClientResult.Ok;
        }

        private void XnpDeleteConnection( uint deviceAddress )
        {
            // Any nonzero native result throws with the parsed result text; callers convert or
            // ignore the exception.
            int result = XnpClientApi.CallXnpDeleteConnection( LinkHandle, deviceAddress );

			if( result != 0 )
			{
				throw new Exception( string.Format("XnpClientApi.XnpDeleteConnection call failed: {0}", XnpClientApi.ParseXnpClientResult(result) ));
			}
        }

        /// <summary>
        /// Disconnects from the current Device in the current communication link.
        /// </summary>
        public virtual void DisconnectLink()
        {
            // The native disconnect and the trace shutdown run only for a nonzero handle, so
            // repeated calls do nothing further. mLinkUp is cleared in every case.
            if( LinkHandle != 0 )
            {
                mTraceHandler.DisableClientTrace();

                mTraceHandler.DisableClientTrafficTrace();

                XnpClientApi.CallXnpDisconnectLink( LinkHandle );

                LinkHandle = 0;
                mAddress = 0;
            }

            mLinkUp = false;
        }

        /// <summary>
        /// Sets up an XNP connection with the specified remote device.
        /// </summary>
        /// <param name="deviceAddress">The address of the remote device.</param>
        public virtual void SetupXnpConnection( UInt32 deviceAddress )
        {
            // A nonzero native result throws; SetupConnectionToDevice turns that into a
            // ProtocolError result.
            int result = XnpClientApi.CallXnpSetupConnection( LinkHandle, deviceAddress, null );

            if( result != 0 )
            {
                throw new Exception( string.Format( "XnpClientApi.CallXnpSetupConnection call failed: {0}",
                                   XnpClientApi.ParseXnpClientResult( result ) ) );
            }
        }

        /// <summary>
        /// Combined connect/setup/register/unlock for connection testing purposes only - do -not- use for an open connection
        /// </summary>
        public virtual IRequestInfo ConnectTestConnection( XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, AccessLevelCallback accessLevelCallback, PinPukCallback pinPukCallback )
        {
            // AccessLevel is set before Connect so the unlock step in the connect sequence can
            // read it.
            this.AccessLevel = accessLevel;

            var result = this.Connect( linkInfo, accessLevelCallback, pinPukCallback );

            return result;
        }

        #endregion XnpLink methods

        #region XnpClient pure XNP methods

        public virtual ProtocolVersion GetLinkProtocol()
        {
            string protocolVer;
            ushort protocolRev;
            // The native call's return value is not checked; the out values are wrapped in a
            // ProtocolVersion as returned.
            XnpClientApi.CallXnpGetServerProtocolInfo( LinkHandle, out protocolVer, out protocolRev );
            return new ProtocolVersion( protocolVer, protocolRev );
        }

        #endregion XnpClient pure XNP methods

        #region XNP protocol management

        public virtual List<string> AdditionalAssemblyPaths
        {
            // These properties and methods forward to the static DeviceSetupHelper, so every
            // handler instance shares the same assembly lists.
            get { return DeviceSetupHelper.AdditionalAssemblyPaths; }
        }

        public virtual List<string> AdditionalAssemblySearchPatterns
        {
            get { return DeviceSetupHelper.AdditionalAssemblySearchPatterns; }
        }

        public virtual List<Assembly> LoadedAssemblies
        {
            // ToList returns a copy, so callers cannot change the helper's own collection through
            // it.
            get { return DeviceSetupHelper.LoadedAssemblies.ToList(); }
        }

        public virtual void ReloadAssemblies()
        {
            DeviceSetupHelper.Reload();
        }

        public virtual List<Assembly> FindProtocolAssemblies( List<string> paths, string searchPattern )
        {
            List<Assembly> loadedAssemblies = new List<Assembly>();

            // Each path is wrapped in a DirectoryInfo, and the found assemblies go into a new list
            // owned by the caller.
            DeviceSetupHelper.GetProtocolAssemblies( paths.Select( path => new DirectoryInfo( path ) ).ToArray(), ref loadedAssemblies, searchPattern, null );

            return loadedAssemblies;
        }

        public void LoadAssembly( Assembly assembly )
        {
            DeviceSetupHelper.Load( assembly );
        }

        public virtual Boolean LoadProtocol( String versionTag, Int32 versionNumber )
        {
            // Returns the result of LoadProtocolAssembly unchanged.
            return LoadProtocolAssembly( versionTag, versionNumber );
        }

        #endregion XNP protocol management

        #endregion request processing

        #region request creation

        private static FiHeader newRequestFiHeader( Byte interfaceId, Byte messageId, TU16 timeout, Int32 handle )
        {
            // All three header builders set status Ok and a final field of 0 and narrow the handle
            // to TU8; they differ only in the message type.
            return new FiHeader( ( TU8 )interfaceId, FiMessageType.Request, ( TU8 )messageId, timeout, ( TU8 )handle, RequestStatus.Ok, ( TU8 )0 );
        }

        private static FiHeader newClientEventFiHeader( Byte interfaceId, Byte functionId, Int32 handle, UInt16 timeOut )
        {
            return new FiHeader( ( TU8 )interfaceId, FiMessageType.ClientEvent, ( TU8 )functionId, ( TU16 )timeOut, ( TU8 )handle, RequestStatus.Ok, ( TU8 )0 );
        }

        private static FiHeader newDeviceEventFiHeader( Byte interfaceId, Byte functionId, Int32 handle, UInt16 timeOut )
        {
            return new FiHeader( ( TU8 )interfaceId, FiMessageType.DeviceEvent, ( TU8 )functionId, ( TU16 )timeOut, ( TU8 )handle, RequestStatus.Ok, ( TU8 )0 );
        }

        #endregion request creation
    }
}
