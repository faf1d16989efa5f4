using System;

namespace Brimeto.Brasatec.Interfaces.Servo
{
    /// <summary>
    /// What a turn needs: where to turn to.
    /// </summary>
    public class TurnToSettings
    {
        public TurnToSettings(ITurnToParameter parameter)
        {
            if (parameter == null)
                throw new ArgumentNullException("parameter");
            Parameter = parameter;
        }

        public ITurnToParameter Parameter { get; private set; }
    }
}
