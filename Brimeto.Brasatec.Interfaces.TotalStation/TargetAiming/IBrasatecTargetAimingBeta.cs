using Brimeto.Brasatec.Interfaces.TotalStation;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming
{
    public interface IBrasatecTargetAimingBeta : IBrasatecInterface
    {
        System.IAsyncResult BeginGetTargetAimingParameter(TargetAimingParameterType parameter, System.AsyncCallback callback);

        System.IAsyncResult BeginGetTargetAimingParameter(TargetAimingParameterType parameter, System.AsyncCallback callback, object state);

        System.IAsyncResult BeginSetTargetAimingParameter(ITargetAimingParameter parameter, System.AsyncCallback callback);

        System.IAsyncResult BeginSetTargetAimingParameter(ITargetAimingParameter parameter, System.AsyncCallback callback, object state);

        ITargetAimingParameter CreateParameter(TargetAimingParameterType parameterType);

        ITargetAimingParameter EndGetTargetAimingParameter(System.IAsyncResult asyncResult);

        void EndSetTargetAimingParameter(System.IAsyncResult asyncResult);

        ITargetAimingParameter GetTargetAimingParameter(TargetAimingParameterType parameter);

        bool IsSupported(TargetAimingParameterType type);

        System.Collections.Generic.IEnumerable<TargetAimingParameterType> ListSupportedParameterTypes();

        void SetTargetAimingParameter(ITargetAimingParameter parameter);
    }
}
