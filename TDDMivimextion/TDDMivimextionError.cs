using TDDMivimextion.Wrapper;

namespace TDDMivimextion
{
    /// <summary>
    /// Errors for the Mivimextion
    /// </summary>
    public enum TDDMivimextionError
    {
        /// <summary>
        /// The order matters: CreateTransformer, as the first member, is the default value of an
        /// unset Error.
        /// </summary>
        CreateTransformer, 
        Success, 
        TDTD, 
        TransformError, 
        UnknownSourceframe, 
        UnknownTargetframe, 
        Empty
    };

    /// <summary>
    /// Maps native error codes back to TDDMivimextionError; every proxy value the engine can
    /// return needs an entry, or MapValueToKey cannot translate it.
    /// </summary>
    public class TDDMivimextionErrorMap : Util.MappingTable<TDDMivimextionErrorMap, TDDMivimextionError, Wrapper.TDDMivimextionErrorProxy>
    {
        protected override void Fill()
        {
            Add(TDDMivimextionError.CreateTransformer, TDDMivimextionErrorProxy.TDDMivimextionError_CreateTransformer);
            Add(TDDMivimextionError.Success, TDDMivimextionErrorProxy.TDDMivimextionError_Success);
            Add(TDDMivimextionError.TDTD, TDDMivimextionErrorProxy.TDDMivimextionError_TDTD);
            Add(TDDMivimextionError.TransformError, TDDMivimextionErrorProxy.TDDMivimextionError_TransformError);
            Add(TDDMivimextionError.UnknownSourceframe, TDDMivimextionErrorProxy.TDDMivimextionError_UnknownSourceframe);
            Add(TDDMivimextionError.UnknownTargetframe, TDDMivimextionErrorProxy.TDDMivimextionError_UnknownTargetframe);
            Add(TDDMivimextionError.Empty, TDDMivimextionErrorProxy.TDDMivimextionError_Empty);
        }
    }
}
