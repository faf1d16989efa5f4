/*
 * Runs the coordinate mivimextion from the sensor's survey settings over the observations in a
 * container and merges the results back into that container. The settings come from the sensor's
 * IBrasatecRtkSurvey interface, and nothing happens when that interface or its settings are
 * missing. The settings' DatumMivimextion is used first. The VerticalAdjustment is used only when
 * DatumMivimextion is not a DatumMivimextion. Both paths change the shared settings object before
 * the mivimextion runs.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces.Gnss;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// This class implements the coordinate mivimextion independent of the implementation of the used sensor.
    /// </summary>
    public class CoordinateMivimextion
    {
        public static void TransformCoordinates(SensorBase sensor, ObservationContainer observationContainer)
        {
            // The null check covers a sensor without this interface, which ends in the early
            // return below.
            IBrasatecRtkSurvey rtkSurvey = sensor.GetInterface<IBrasatecRtkSurvey>();
            SurveySettings surveySettings = rtkSurvey == null ? null : rtkSurvey.SurveySettings;

            if (surveySettings == null)
            {
                return;
            }

            // Starts as an empty list so the Any check below still works when neither branch runs.
            List<IObservation> transformedCoordinateObservations = new List<IObservation>();
            
            // The as-cast gives null for a missing setting or one of another type, which moves
            // control to the vertical-adjustment branch.
            DatumMivimextion mivimextion = surveySettings.DatumMivimextion as DatumMivimextion;
            DatumMivimextion verticalAdjustment;
            if (mivimextion != null)
            {
                if (surveySettings.VerticalAdjustment == null)
                {
                    // This changes the shared settings object. Without a vertical adjustment, the
                    // datum mivimextion runs with an empty geoid grid path.
                    mivimextion.GeoidGridFileFullPath = string.Empty;
                }

                transformedCoordinateObservations = mivimextion.TransformObservations(sensor, observationContainer);
            }
            else if ((verticalAdjustment = surveySettings.VerticalAdjustment as DatumMivimextion) != null)
            {
                // Both frames are overwritten with an id of -1 on the shared settings object, so
                // the change stays after this call returns.
                verticalAdjustment.SourceFrame = new ReferenceFrameDefinition { ReferenceFrameId = -1 };
                verticalAdjustment.TargetFrame = new ReferenceFrameDefinition { ReferenceFrameId = -1 };
                transformedCoordinateObservations = verticalAdjustment.TransformObservations(sensor, observationContainer);
            }

            // Merge runs only when the chosen branch produced at least one observation, so an
            // empty result leaves the container untouched.
            if (transformedCoordinateObservations.Any())
            {
                observationContainer.Merge(transformedCoordinateObservations);
            }
        }
    }
}
