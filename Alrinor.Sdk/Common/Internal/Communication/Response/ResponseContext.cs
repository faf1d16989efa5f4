/*
 * Carries per-response parsing state. The device model name is fixed at construction. The current
 * distance and inclination units stay null until their setter is first called, and can be replaced
 * by later calls.
 */
namespace Alrinor.Sdk.Common.Internal.Communication.Response
{
    using Public.Enums;

    internal class ResponseContext
    {
        #region Constructors

        internal ResponseContext(string modelName)
        {
            this.ModelName = modelName;
        }

        #endregion

        #region Properties

        internal LengthUnitEnum? CurrentDistanceUnit { get; private set; }

        internal AngleUnitEnum? CurrentInclinationUnit { get; private set; }

        internal string ModelName { get; }

        #endregion

        #region Methods

        internal void SetCurrentDistanceUnit(LengthUnitEnum value)
        {
            this.CurrentDistanceUnit = value;
        }

        internal void SetCurrentInclinationUnit(AngleUnitEnum value)
        {
            this.CurrentInclinationUnit = value;
        }

        #endregion
    }
}
