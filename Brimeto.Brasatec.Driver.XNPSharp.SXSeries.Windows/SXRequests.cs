using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.Diagnostics.CodeAnalysis;using System.ComponentModel;

namespace DeviceMessages
{
   #region ... comment
   #pragma warning disable 1591
   #endregion
   /// <summary>
   /// Request and reply pair by sharing MessageId, Func_Id and Func_Name, so
   /// SetTiltCompensationResponse must keep the value 6 and the name "SetTiltCompensation" in step
   /// with this class. The request carries one field, the tilt compensation state, written and read
   /// as an enum.
   /// </summary>
   [Request]
   class SetTiltCompensationRequest : DeviceRequest<SetTiltCompensationRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public SetTiltCompensationRequest() 
      {
         // The enum's zero value is the default even if no named member has that value, so set
         // State explicitly before sending.
         state = 0;
      }

      /// <summary>Constructor with all values</summary>
      public SetTiltCompensationRequest(TiltCompensationState state) 
      {
         this.state = state;
      }
      #endregion
   
      #region Public Properties
      
      #region Property state

      /// <summary>Value member responsible for the 'state' property.</summary>
      private TiltCompensationState state;

      /// <summary>Type: TiltCompensationState
      /// <p>Turns tilt compensation on or off.</p>
      /// </summary>
      public TiltCompensationState State
      {                  
         get { return state; }   
         set { state= value; } 
      }
      #endregion
      
      #endregion

      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 6;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "SetTiltCompensation";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment state
            
            // The state is the only field, so the payload is just this one enum as
            // CalrivoSerializeRoot writes it. ParseBinaryStream reads it back with the matching
            // ReadEnum, and the two must stay paired.
            CalrivoSerializeRoot.WriteEnum<TiltCompensationState>(state,writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            // A bare throw rethrows with the original stack trace. The catch adds nothing else, so
            // a failed write leaves whatever was already written in the writer.
            throw;
         }
      }

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         // The count argument is not consulted. The single enum is read from the reader regardless
         // of how many bytes the caller says are available.
         try
         {
            #region Parameter assignment state
            
            state = (TiltCompensationState)CalrivoSerializeRoot.ReadEnum<TiltCompensationState>(reader);
            
            #endregion
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // Full is set only after the field has been read. If the read throws, this line is
            // never reached and the catch below records None instead.
            Parsed = ParsedStatus.Failed;
         }
         catch(Exception reqEx_)
         {
            // Setting None before rethrowing stops a caller that inspects Parsed after the
            // exception from seeing a status left over from an earlier parse of this instance.
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// The reply carries no fields. Only its id 6 and the name "SetTiltCompensation" tie it to
   /// SetTiltCompensationRequest, so these must change together with the request.
   /// </summary>
   [Response]
   class SetTiltCompensationResponse : DeviceResponse<SetTiltCompensationResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public SetTiltCompensationResponse() 
      {
      }
      #endregion
   
      
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 6;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "SetTiltCompensation";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // With no fields to read, parsing always reports Full without touching the reader or
            // using count.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Turns to a horizontal and a vertical angle within a given accuracy. The wire order is
   /// accuracy, hAngle, vAngle. It differs from TurnToHaRequest, which puts the angle before the
   /// accuracy, so the two layouts must not be merged or reordered.
   /// </summary>
   [Request]
   class TurnToRequest : DeviceRequest<TurnToRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public TurnToRequest() 
      {
         // Each field gets its own TD64 so ToBinaryStream never calls into an unset field on a
         // default-constructed request.
         accuracy = new TD64();
         hAngle = new TD64();
         vAngle = new TD64();
      }

      /// <summary>Constructor with all values</summary>
      public TurnToRequest(TD64 accuracy
         , TD64 hAngle
         , TD64 vAngle)
      {
         this.accuracy = accuracy;
         this.hAngle = hAngle;
         this.vAngle = vAngle;
      }
      #endregion
   
      #region Public Properties
      
      #region Property accuracy

      /// <summary>Value member responsible for the 'accuracy' property.</summary>
      private TD64 accuracy;

      /// <summary>Type: TD64
      /// <p>Absolute accuracy for turning to the desired angles [rad]</p>
      /// </summary>
      public TD64 Accuracy
      {                  
         get { return accuracy; }   
         set { accuracy= value; } 
      }
      #endregion
      
      #region Property hAngle

      /// <summary>Value member responsible for the 'hAngle' property.</summary>
      private TD64 hAngle;

      /// <summary>Type: TD64
      /// <p>Target horizontal angle [rad]</p>
      /// </summary>
      public TD64 HAngle
      {                  
         get { return hAngle; }   
         set { hAngle= value; } 
      }
      #endregion
      
      #region Property vAngle

      /// <summary>Value member responsible for the 'vAngle' property.</summary>
      private TD64 vAngle;

      /// <summary>Type: TD64
      /// <p>Target vertical angle [rad]</p>
      /// </summary>
      public TD64 VAngle
      {                  
         get { return vAngle; }   
         set { vAngle= value; } 
      }
      #endregion
      
      #endregion

      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 8;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "TurnTo";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment accuracy
            
            // Accuracy goes first. The device reads the fields by position, so swapping any of
            // these three writes changes which value it takes as which.
            accuracy.ToBinaryStream(writer);
            
            #endregion
            #region Parameter assignment hAngle
            
            hAngle.ToBinaryStream(writer);
            
            #endregion
            #region Parameter assignment vAngle
            
            vAngle.ToBinaryStream(writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            // Rethrows unchanged. Fields already written stay in the writer, so a failure partway
            // leaves a partial payload there.
            throw;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// The reply carries no fields. Id 8 and the name "TurnTo" pair it with TurnToRequest.
   /// </summary>
   [Response]
   class TurnToResponse : DeviceResponse<TurnToResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public TurnToResponse() 
      {
      }
      #endregion
   
      
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 8;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "TurnTo";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // No payload, so parsing always ends Full.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Marked Obsolete, so any code that uses this class compiles with a warning. The id 2 and the
   /// name "Stop" are still shared with StopResponse.
   /// </summary>
   [Obsolete]
   [Request]
   class StopRequest : DeviceRequest<StopRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public StopRequest() 
      {
      }
      #endregion
   
      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 2;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "Stop";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // There are no fields, so parsing always reports Full, whatever count is.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Obsolete like StopRequest. The reply has no fields and pairs with the request through id 2.
   /// </summary>
   [Obsolete]
   [Response]
   class StopResponse : DeviceResponse<StopResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public StopResponse() 
      {
      }
      #endregion
   
      
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 2;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "Stop";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Carries only an accuracy for the face change. The same single TD64 is written by
   /// ToBinaryStream and read back by ParseBinaryStream.
   /// </summary>
   [Request]
   class ChangeFaceRequest : DeviceRequest<ChangeFaceRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public ChangeFaceRequest() 
      {
         // This constructor passes 0 explicitly, where the other requests use the parameterless
         // TD64 constructor. A default ChangeFaceRequest therefore sends an accuracy of 0 rad.
         accuracy = new TD64(0);
      }

      /// <summary>Constructor with all values</summary>
      public ChangeFaceRequest(TD64 accuracy)
      {
         this.accuracy = accuracy;
      }
      #endregion
   
      #region Public Properties
      
      #region Property accuracy

      /// <summary>Value member responsible for the 'accuracy' property.</summary>
      private TD64 accuracy;

      /// <summary>Type: TD64
      /// <p>Absolute accuracy for turning to the desired angles [rad]</p>
      /// </summary>
      public TD64 Accuracy
      {                  
         get { return accuracy; }   
         set { accuracy= value; } 
      }
      #endregion
      
      #endregion

      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 9;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "ChangeFace";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment accuracy
            
            // The payload is exactly this one TD64. ParseBinaryStream must read the same single
            // value for a round trip to match.
            accuracy.ToBinaryStream(writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            throw;
         }
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region Parameter assignment accuracy
            // Globals.UnPack replaces the accuracy field through the out argument, so any earlier
            // value is overwritten even if the caller set one.
            Globals.UnPack(reader, out accuracy);
            #endregion
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // Full is reached only if the unpack above did not throw.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// The reply carries no fields. Id 9 and the name "ChangeFace" pair it with ChangeFaceRequest.
   /// </summary>
   [Response]
   class ChangeFaceResponse : DeviceResponse<ChangeFaceResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public ChangeFaceResponse() 
      {
      }
      #endregion
   
      
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 9;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "ChangeFace";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Asks for the current tilt compensation state. The request itself carries no fields, and the
   /// answer arrives in GetTiltCompensationResponse under the same id 7.
   /// </summary>
   [Request]
   class GetTiltCompensationRequest : DeviceRequest<GetTiltCompensationRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public GetTiltCompensationRequest() 
      {
      }
      #endregion
   
      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 7;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "GetTiltCompensation";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // There is nothing to read, so parsing always reports Full.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Holds the tilt compensation state reported back. It is written and read with the same
   /// CalrivoSerializeRoot enum helpers as SetTiltCompensationRequest, so the two payloads have the
   /// same shape.
   /// </summary>
   [Response]
   class GetTiltCompensationResponse : DeviceResponse<GetTiltCompensationResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public GetTiltCompensationResponse() 
      {
         // Starts at the enum's zero value until ParseBinaryStream fills it from the reply.
         state = 0;
      }

      /// <summary>Constructor with all values</summary>
      public GetTiltCompensationResponse(TiltCompensationState state)
      {
         this.state = state;
      }
      #endregion
   
      #region Public Properties
      
      #region Property state

      /// <summary>Value member responsible for the 'state' property.</summary>
      private TiltCompensationState state;

      /// <summary>Type: TiltCompensationState
      /// <p>Whether tilt compensation is on or off.</p>
      /// </summary>
      public TiltCompensationState State
      {                  
         get { return state; }   
         set { state= value; } 
      }
      #endregion
      
      #endregion
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 7;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "GetTiltCompensation";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment state
            
            // The reply is a single enum. This write and the ReadEnum in ParseBinaryStream must
            // stay paired.
            CalrivoSerializeRoot.WriteEnum<TiltCompensationState>(state,writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            throw;
         }
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region Parameter assignment state
            
            // The enum value is cast as read. This method does not check that the number matches a
            // named member of TiltCompensationState.
            state = (TiltCompensationState)CalrivoSerializeRoot.ReadEnum<TiltCompensationState>(reader);
            
            #endregion
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // Full only after the state has been read. A short or failed read goes to the catch
            // and leaves Parsed as None.
            Parsed = ParsedStatus.Failed;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Starts status reporting in the given mode. Mode is the single enum field.
   /// StopInstrumentStatusRequest (id 21) is the counterpart that ends it.
   /// </summary>
   [Request]
   class StartInstrumentStatusRequest : DeviceRequest<StartInstrumentStatusRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public StartInstrumentStatusRequest() 
      {
         // Zero is the enum's default value, whether or not a named mode has that number.
         mode = 0;
      }

      /// <summary>Constructor with all values</summary>
      public StartInstrumentStatusRequest(InstrumentStatusMode mode)
      {
         this.mode = mode;
      }
      #endregion
   
      #region Public Properties
      
      #region Property mode

      /// <summary>Value member responsible for the 'mode' property.</summary>
      private InstrumentStatusMode mode;

      /// <summary>Type: InstrumentStatusMode
      /// <p>The checks that are done to generate the status object.</p>
      /// </summary>
      public InstrumentStatusMode Mode
      {                  
         get { return mode; }   
         set { mode= value; } 
      }
      #endregion
      
      #endregion

      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 20;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "StartInstrumentStatus";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment mode
            
            // The payload is just the mode enum, read back by the matching ReadEnum in
            // ParseBinaryStream.
            CalrivoSerializeRoot.WriteEnum<InstrumentStatusMode>(mode,writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            throw;
         }
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region Parameter assignment mode
            
            // As with the other enums here, the value is cast without this method checking it
            // against the members of InstrumentStatusMode.
            mode = (InstrumentStatusMode)CalrivoSerializeRoot.ReadEnum<InstrumentStatusMode>(reader);
            
            #endregion
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // Full is set only when the mode was read without an exception.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// The reply carries no fields. Id 20 and the name "StartInstrumentStatus" pair it with the
   /// request.
   /// </summary>
   [Response]
   class StartInstrumentStatusResponse : DeviceResponse<StartInstrumentStatusResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public StartInstrumentStatusResponse() 
      {
      }
      #endregion
   
      
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 20;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "StartInstrumentStatus";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // No payload, so parsing always ends Full.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Ends status reporting. It carries no fields and pairs with StopInstrumentStatusResponse
   /// through id 21.
   /// </summary>
   [Request]
   class StopInstrumentStatusRequest : DeviceRequest<StopInstrumentStatusRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public StopInstrumentStatusRequest() 
      {
      }
      #endregion
   
      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 21;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "StopInstrumentStatus";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // Nothing to read, so parsing always reports Full.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// The reply carries no fields. It pairs with StopInstrumentStatusRequest through id 21.
   /// </summary>
   [Response]
   class StopInstrumentStatusResponse : DeviceResponse<StopInstrumentStatusResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public StopInstrumentStatusResponse() 
      {
      }
      #endregion
   
      
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 21;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "StopInstrumentStatus";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // No payload, so parsing always ends Full.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Obsolete, so using it gives a compile warning. It sends a horizontal speed and then a
   /// vertical speed, each documented as a percentage from -100 to +100.
   /// </summary>
   [Obsolete]
   [Request]
   class JoystickTurnRequest : DeviceRequest<JoystickTurnRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public JoystickTurnRequest() 
      {
         // Both speeds get their own TS8, so a default-constructed request still has a value to
         // write for each.
         hSpeed = new TS8();
         vSpeed = new TS8();
      }

      /// <summary>Constructor with all values</summary>
      public JoystickTurnRequest(TS8 hSpeed
         , TS8 vSpeed)
      {
         this.hSpeed = hSpeed;
         this.vSpeed = vSpeed;
      }
      #endregion
   
      #region Public Properties
      
      #region Property hSpeed

      /// <summary>Value member responsible for the 'hSpeed' property.</summary>
      private TS8 hSpeed;

      /// <summary>Type: TS8
      /// <p>Horisontal joystick speed -100%..+100%</p>
      /// </summary>
      public TS8 HorizontalSpeed
      {                  
         get { return hSpeed; }   
         set { hSpeed= value; } 
      }
      #endregion
      
      #region Property vSpeed

      /// <summary>Value member responsible for the 'vSpeed' property.</summary>
      private TS8 vSpeed;

      /// <summary>Type: TS8
      /// <p>Vertical joystick speed -100%..+100%</p>
      /// </summary>
      public TS8 VerticalSpeed
      {                  
         get { return vSpeed; }   
         set { vSpeed= value; } 
      }
      #endregion
      
      #endregion

      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 22;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "JoystickTurn";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment hSpeed
            
            // The horizontal speed is written first and the vertical speed second. The receiver
            // takes them by position, so the order is part of the message.
            hSpeed.ToBinaryStream(writer);
            
            #endregion
            #region Parameter assignment vSpeed
            
            vSpeed.ToBinaryStream(writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            // Rethrows unchanged. If the second write fails, the first speed is already in the
            // writer.
            throw;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Obsolete like the request. The reply carries no fields and pairs through id 22.
   /// </summary>
   [Obsolete]
   [Response]
   class JoystickTurnResponse : DeviceResponse<JoystickTurnResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public JoystickTurnResponse() 
      {
      }
      #endregion
   
      
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 22;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "JoystickTurn";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // No fields, so parsing always reports Full.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Obsolete. Asks for the position and scan limits, which come back as four TD64 values in
   /// GetInstrumentLimitsResponse under the same id 19.
   /// </summary>
   [Obsolete]
   [Request]
   class GetInstrumentLimitsRequest : DeviceRequest<GetInstrumentLimitsRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public GetInstrumentLimitsRequest() 
      {
      }
      #endregion
   
      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 19;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "GetInstrumentLimits";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // The request has no fields, so parsing always reports Full.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Obsolete. Holds four radian limits in a fixed order: face 1 position, face 2 position, face 1
   /// scan and face 2 scan. ToBinaryStream and ParseBinaryStream both use this order.
   /// </summary>
   [Obsolete]
   [Response]
   class GetInstrumentLimitsResponse : DeviceResponse<GetInstrumentLimitsResponse>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public GetInstrumentLimitsResponse() 
      {
         // Each limit gets its own TD64 until ParseBinaryStream replaces it with the value from
         // the reply.
         f1PositionLimit = new TD64();
         f2PositionLimit = new TD64();
         f1ScanLimit = new TD64();
         f2ScanLimit = new TD64();
      }

      /// <summary>Constructor with all values</summary>
      public GetInstrumentLimitsResponse(TD64 f1PositionLimit
         , TD64 f2PositionLimit
         , TD64 f1ScanLimit
         , TD64 f2ScanLimit)
      {
         this.f1PositionLimit = f1PositionLimit;
         this.f2PositionLimit = f2PositionLimit;
         this.f1ScanLimit = f1ScanLimit;
         this.f2ScanLimit = f2ScanLimit;
      }
      #endregion
   
      #region Public Properties
      
      #region Property f1PositionLimit

      /// <summary>Value member responsible for the 'f1PositionLimit' property.</summary>
      private TD64 f1PositionLimit;

      /// <summary>Type: TD64
      /// <p>Position limit for face 1 [radians]</p>
      /// </summary>
      public TD64 F1PositionLimit
      {                  
         get { return f1PositionLimit; }   
         set { f1PositionLimit= value; } 
      }
      #endregion
      
      #region Property f2PositionLimit

      /// <summary>Value member responsible for the 'f2PositionLimit' property.</summary>
      private TD64 f2PositionLimit;

      /// <summary>Type: TD64
      /// <p>Position limit for face 2 [radians]</p>
      /// </summary>
      public TD64 F2PositionLimit
      {                  
         get { return f2PositionLimit; }   
         set { f2PositionLimit= value; } 
      }
      #endregion
      
      #region Property f1ScanLimit

      /// <summary>Value member responsible for the 'f1ScanLimit' property.</summary>
      private TD64 f1ScanLimit;

      /// <summary>Type: TD64
      /// <p>Scanning limit for face 1 [radians]</p>
      /// </summary>
      public TD64 F1ScanLimit
      {                  
         get { return f1ScanLimit; }   
         set { f1ScanLimit= value; } 
      }
      #endregion
      
      #region Property f2ScanLimit

      /// <summary>Value member responsible for the 'f2ScanLimit' property.</summary>
      private TD64 f2ScanLimit;

      /// <summary>Type: TD64
      /// <p>Scanning limit for face 2 [radians]</p>
      /// </summary>
      public TD64 F2ScanLimit
      {                  
         get { return f2ScanLimit; }   
         set { f2ScanLimit= value; } 
      }
      #endregion
      
      #endregion
      #region ... Misc Does not belong anywhere
      #region Response interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }

      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 19;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "GetInstrumentLimits";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this response, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this response into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment f1PositionLimit
            
            // The write order here must match the unpack order in ParseBinaryStream. Swapping any
            // two lines would silently exchange those limits on the other side.
            f1PositionLimit.ToBinaryStream(writer);
            
            #endregion
            #region Parameter assignment f2PositionLimit
            
            f2PositionLimit.ToBinaryStream(writer);
            
            #endregion
            #region Parameter assignment f1ScanLimit
            
            f1ScanLimit.ToBinaryStream(writer);
            
            #endregion
            #region Parameter assignment f2ScanLimit
            
            f2ScanLimit.ToBinaryStream(writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            // Rethrows unchanged. A failure partway leaves the earlier limits already written.
            throw;
         }
      }
      

      /// <summary>
      /// Parse the specific device data from a data buffer
      /// The parsing status is set to Full if the whole buffer was successfully split into the parameters,
      /// Partial if we didn't have enough data in the buffer or
      /// Inconsistent if we had mixed incremental/differential data from any data format.
      /// </summary>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {
            #region Parameter assignment f1PositionLimit
            // The limits are read one after another from the same reader. If an unpack throws, the
            // fields before it have already been replaced, the fields after it keep their old
            // values, and Parsed becomes None.
            Globals.UnPack(reader, out f1PositionLimit);
            #endregion
            #region Parameter assignment f2PositionLimit
            Globals.UnPack(reader, out f2PositionLimit);
            #endregion
            #region Parameter assignment f1ScanLimit
            Globals.UnPack(reader, out f1ScanLimit);
            #endregion
            #region Parameter assignment f2ScanLimit
            Globals.UnPack(reader, out f2ScanLimit);
            #endregion
            #region ... comment
            #pragma warning disable 1591
            #endregion
            // Full only after all four limits have been unpacked. The count argument is not
            // checked against the size of the four values.
            Parsed = ParsedStatus.Complete;
         }
         catch(Exception reqEx_)
         {
            Parsed = ParsedStatus.Failed;
            throw ;
         }
      }
      #endregion
      #endregion
   }
   
   /// <summary>
   /// Turns only to a horizontal angle. Its wire order is hAngle and then accuracy, the reverse of
   /// the accuracy-first layout in TurnToRequest.
   /// </summary>
   [Request]
   class TurnToHaRequest : DeviceRequest<TurnToHaRequest>
   {
      #region Constructors

      /// <summary>Default Constructor</summary>
      public TurnToHaRequest() 
      {
         // The fields get their own TD64 values so a default-constructed request has something to
         // write for both.
         hAngle = new TD64();
         accuracy = new TD64();
      }

      /// <summary>Constructor with all values</summary>
      public TurnToHaRequest(TD64 hAngle
         , TD64 accuracy)
      {
         this.hAngle = hAngle;
         this.accuracy = accuracy;
      }
      #endregion
   
      #region Public Properties
      
      #region Property hAngle

      /// <summary>Value member responsible for the 'hAngle' property.</summary>
      private TD64 hAngle;

      /// <summary>Type: TD64
      /// <p>Target horisontal angle [rad]</p>
      /// </summary>
      public TD64 HAngle
      {                  
         get { return hAngle; }   
         set { hAngle= value; } 
      }
      #endregion
      
      #region Property accuracy

      /// <summary>Value member responsible for the 'accuracy' property.</summary>
      private TD64 accuracy;

      /// <summary>Type: TD64
      /// <p>Absolute accuracy for turning to the desired angles [rad]</p>
      /// </summary>
      public TD64 Accuracy
      {                  
         get { return accuracy; }   
         set { accuracy= value; } 
      }
      #endregion
      
      #endregion

      #region ... Misc Does not belong anywhere
      #region Request interface implementation
      /// <summary>
      /// Is this an internal function, only used in internal commands not going outside the API?
      /// </summary>
      [System.ComponentModel.DefaultValue(false)]
      public override bool IsInternal
      {
         get
         {
            return false;
         } 
      }
      
      /// <summary>
      /// Function id
      /// </summary>
      public const byte MessageId = 24;
      
      /// <summary>
      /// Function id
      /// </summary>
      public override byte Func_Id
      {
         get
         {
            return MessageId;
         }
      }
      
      /// <summary>
      /// Function name
      /// </summary>
      public override string Func_Name
      {
         get
         {
            return "TurnToHa";
         }
      }
      
      /// <summary>
      /// Function Interface id
      /// </summary>
      public override byte Func_InterfaceId
      {
         get
         {
            return 48;
         }
      }
      
      /// <summary>
      /// The Default Time Out for this request, assuming that it was not set in a request-response relation.
      /// </summary>
      public override TU16 DefaultTimeOut
      {
         get
         {
            return (ushort)0;
         }
      }
      
      /// <summary>
      /// Packs the data of this request into a DataBuffer. All data packed will then be sent to the device
      /// as binary data.
      /// </summary>
      /// <param name="writer">Writer instance to place the information into.</param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
         try
         {
            #region Parameter assignment hAngle
            
            // The angle is written before the accuracy. Keep this order, because the receiver
            // reads the two doubles by position.
            hAngle.ToBinaryStream(writer);
            
            #endregion
            #region Parameter assignment accuracy
            
            accuracy.ToBinaryStream(writer);
            
            #endregion
         }
         catch (Exception exc_1)
         {
            // Rethrows unchanged. If the accuracy write fails, the angle is already in the writer.
            throw;
         }
      }
      #endregion
      #endregion
   }
   #region ... comment
   #pragma warning restore 1591
   #endregion
}
