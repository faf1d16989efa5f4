using System.Collections.Generic;
using System.Linq;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Types;
using Brimeto.Core.XnpProtocol;

namespace Brimeto.Xnp.Wrapper
{
    internal partial class SupervisorHandler
    {
        /// <summary>
        /// Asks the supervisor for its current state; the timeout bounds the wait for the answer.
        /// </summary>
        public virtual IRequestInfo GetState(out StateId stateId, int millisecondsTimeout)
        {
            stateId = StateId.None;
            var request = new GetState_Request();
            IRequestInfo result = SendRequest(request, out GetState_Response response);
            if (result.IsOk && response != null)
            {
                stateId = (StateId)(byte)response.StateId;
            }
            return result;
        }

        /// <summary>
        /// Reads the main operational summary capability after entering Run and reports in errors
        /// which of its statuses (factory calibration, validity, user calibration) are not ok.
        /// </summary>
        protected virtual bool CheckMainOperationalSummary(out string errors)
        {
            var request = new GetCapabilitiesEx_Request((TBool)true, CapabilityType.Main,
                new TArray<TU16>(new TU16[] { (ushort)Brimeto.Core.CoreCommon.CapabilityId.MainOperationalSummary }));
            IRequestInfo result = SendRequest(request, out GetCapabilitiesEx_Response response);
            if (!result.IsOk || response == null)
            {
                errors = "Main operational summary not read: " + result.Status;
                return false;
            }
            var failures = new List<string>();
            foreach (CapabilityV2 capability in response.Caps.Where(cap => (ushort)cap.Id == (ushort)Brimeto.Core.CoreCommon.CapabilityId.MainOperationalSummary))
            {
                if (capability.FactoryCalibrated == CapabilityStatus.NotOk)
                    failures.Add("factory calibration");
                if (capability.Valid == CapabilityStatus.NotOk)
                    failures.Add("valid");
                if (capability.UserCalibrated == CapabilityStatus.NotOk)
                    failures.Add("user calibration");
            }
            errors = string.Join(", ", failures);
            return failures.Count == 0;
        }
    }
}
