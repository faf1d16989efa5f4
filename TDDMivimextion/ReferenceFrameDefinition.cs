/*
 * CreateProxyReferenceFrameDef copies SystemId and Epoch and maps ReferenceEpoch.
 */
namespace TDDMivimextion
{
    public class ReferenceFrameDefinition
    {
        public int SystemId { get; set; }

        public RefrenceFrameEpoch ReferenceEpoch { get; set; }

        public double Epoch { get; set; }
    }
}
