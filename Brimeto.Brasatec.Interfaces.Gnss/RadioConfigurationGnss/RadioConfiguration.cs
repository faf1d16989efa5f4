using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss
{
    /// <summary>The radio protocols; TransparentFst is the same protocol as TransparentFST.</summary>
    public enum RadioProtocolType
    {
        PacificCrest,
        Satel,
        Transparent,
        TransparentFST,
        TransparentFst = TransparentFST,
        TrimMark2,
        TrimMark3,
        TrimTalk450S,
        TT450S_HW,
    }

    public enum RadioSensitivityMode
    {
        RS_Off,
        RS_Low,
        RS_Medium,
        RS_High,
    }

    /// <summary>A radio configuration; its protocol says which further interfaces it has.</summary>
    public interface IRadioConfigurationGnss
    {
        RadioProtocolType Type { get; }
    }

    public interface IRadioConfigurationAirLinkSpeed
    {
        IEnumerable<int> ListSupportedSpeedRates();
        bool IsSupported(int speed);
        int Speed { get; set; }
    }

    public interface IRadioConfigurationOutputPower
    {
        IEnumerable<double> ListSupportedOutputPowerModes();
        bool IsSupported(double outputPower);
        double OutputPower { get; set; }
    }

    public interface IRadioConfigurationScrambler
    {
        bool ScramblerOn { get; set; }
    }

    public interface IRadioConfigurationForwardErrorCorrection
    {
        bool ErrorCorrectionOn { get; set; }
    }

    public interface IRadioConfigurationSensitivity
    {
        IEnumerable<RadioSensitivityMode> ListSupportedSensitivityModes();
        bool IsSupported(RadioSensitivityMode sensitivity);
        RadioSensitivityMode Sensitivity { get; set; }
    }

    public interface IRadioConfigurationBrimeto : IRadioConfigurationGnss, IRadioConfigurationAirLinkSpeed, IRadioConfigurationOutputPower
    {
    }

    public interface IRadioConfigurationPacificCrest : IRadioConfigurationBrimeto, IRadioConfigurationScrambler, IRadioConfigurationForwardErrorCorrection
    {
    }

    public interface IRadioConfigurationSatel : IRadioConfigurationPacificCrest
    {
    }

    public interface IRadioConfigurationTransparent : IRadioConfigurationPacificCrest
    {
    }

    public interface IRadioConfigurationTransparentFST : IRadioConfigurationPacificCrest
    {
    }

    public interface IRadioConfigurationTrimMark2 : IRadioConfigurationBrimeto
    {
    }

    public interface IRadioConfigurationTrimMark3 : IRadioConfigurationBrimeto
    {
    }

    public interface IRadioConfigurationTrimTalk450S : IRadioConfigurationBrimeto
    {
    }

    public interface IRadioConfigurationTT450S_HW : IRadioConfigurationBrimeto
    {
    }
}
