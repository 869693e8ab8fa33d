// Stand-in for the finger-vein reader and its COM component, which can't be had here. The camera's
// picture is the file that JOUMON_FINGER names: its bytes are the vein pattern. The ole32 stand-in
// hands a new JoumonReader to `new CJoumonControlClass()`, through its COM-callable wrapper.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using KMJoumonAPI;

namespace JoumonDevice;

/// <summary>
/// Capture polls until the JOUMON_FINGER file exists or the timeout passes, then keeps its bytes;
/// CreateTemplateForTest turns that capture into the current template, CreateTemplate also enrolls
/// it, and SelectValidTemplate picks the first enrolled template that matches every enrolled one,
/// itself included. Matching compares bytes at equal positions over the longer length against a
/// threshold of 0.5 plus the security level's numeric value over 100. VerifyMatchB gives 2 at or
/// above halfway from that threshold to 1, 1 at the threshold, else 0.
/// </summary>
[ComVisible(true)]
[ClassInterface(ClassInterfaceType.None)]
public class JoumonReader : IJoumonControl
{
    /// <summary>The factory that the ole32 stand-in calls: the IUnknown of a new device.</summary>
    public static IntPtr Create() => Marshal.GetIUnknownForObject(new JoumonReader());

    private byte[] m_Capture;
    private byte[] m_Current;
    private byte[] m_Valid;
    private readonly List<byte[]> m_Enrolled = new();
    private readonly List<byte[]> m_VerifyList = new();

    public SecurityLevelEnum SecurityLevel { get; set; } = SecurityLevelEnum.MIDDLE_LEVEL;

    private static string FingerFile => Environment.GetEnvironmentVariable("JOUMON_FINGER");

    public void InitDevice()
    {
        Clear();
        m_Valid = null;
        m_VerifyList.Clear();
        SecurityLevel = SecurityLevelEnum.MIDDLE_LEVEL;
    }

    public bool OpenDevice() => !string.IsNullOrEmpty(FingerFile);

    public bool CloseDevice() => true;

    public bool Beep() => true;

    public bool SetLED(LEDColorEnum color, LEDOnOffEnum isOn) =>
        Enum.IsDefined(typeof(LEDColorEnum), color) && Enum.IsDefined(typeof(LEDOnOffEnum), isOn);

    public int Capture(ushort Timeout)
    {
        DateTime deadline = DateTime.UtcNow.AddMilliseconds(Timeout);
        while (!File.Exists(FingerFile))
        {
            if (DateTime.UtcNow >= deadline)
                return (int)CaptureStatusEnum.Timeout;
            Thread.Sleep(50);
        }
        m_Capture = File.ReadAllBytes(FingerFile);
        return (int)CaptureStatusEnum.Success;
    }

    public bool CreateTemplate()
    {
        if (!CreateTemplateForTest())
            return false;
        m_Enrolled.Add(m_Current);
        return true;
    }

    public bool CreateTemplateForTest()
    {
        if (m_Capture is null)
            return false;
        // A template is the capture padded with zero bytes to whole 4-byte words.
        m_Current = new byte[(m_Capture.Length + 3) / 4 * 4];
        m_Capture.CopyTo(m_Current, 0);
        return true;
    }

    public bool SelectValidTemplate()
    {
        m_Valid = m_Enrolled.Find(t => m_Enrolled.TrueForAll(other => Matches(t, other)));
        if (m_Valid is null)
            return false;
        m_Current = m_Valid;
        return true;
    }

    public string GetValidStoredTemplate() => Convert.ToBase64String(m_Valid);

    public string GetValidMatchingTemplate() => Convert.ToBase64String(m_Valid);

    public void Clear()
    {
        m_Capture = null;
        m_Current = null;
        m_Enrolled.Clear();
    }

    public bool AddStoredTemplateForVerify(string _StoredTemplate)
    {
        byte[] template = Decode(_StoredTemplate);
        if (template is null || template.Length == 0)
            return false;
        m_VerifyList.Add(template);
        return true;
    }

    public bool VerifyMatchN() => m_Current is not null && m_VerifyList.Exists(t => Matches(m_Current, t));

    public void VerifyMatchB(string StoredTemplate, ref int Result)
    {
        byte[] stored = Decode(StoredTemplate);
        double similarity = m_Current is null || stored is null ? 0 : Similarity(m_Current, stored);
        double threshold = Threshold;
        if (similarity >= threshold + (1 - threshold) / 2)
            Result = 2;
        else
            Result = similarity >= threshold ? 1 : 0;
    }

    /// <summary>PPC and x86 templates differ in byte order: each 4-byte word is reversed.</summary>
    public string ConvertMfpStoredTemplate(string MfpTemplate, ConvertDirectionEnum direction)
    {
        byte[] template = Decode(MfpTemplate);
        if (template is null || template.Length % 4 != 0)
            return "";
        for (int i = 0; i < template.Length; i += 4)
            Array.Reverse(template, i, 4);
        return Convert.ToBase64String(template);
    }

    private double Threshold => 0.5 + (int)SecurityLevel / 100.0;

    private bool Matches(byte[] a, byte[] b) => Similarity(a, b) >= Threshold;

    /// <summary>The share of equal bytes at equal positions, over the longer length.</summary>
    private static double Similarity(byte[] a, byte[] b)
    {
        int longer = Math.Max(a.Length, b.Length);
        int same = 0;
        for (int i = 0; i < Math.Min(a.Length, b.Length); i++)
        {
            if (a[i] == b[i])
                same++;
        }
        return longer == 0 ? 0 : (double)same / longer;
    }

    private static byte[] Decode(string template)
    {
        try
        {
            return Convert.FromBase64String(template ?? "");
        }
        catch (FormatException)
        {
            return null;
        }
    }

    public double GetVersion() => throw new NotImplementedException();

    public bool VerifyMatch(string StoredTemplate) => throw new NotImplementedException();

    public bool VerifyMatchMN(string MatchingTemplate, TargetCPUEnum sourceCpuType) => throw new NotImplementedException();

    public string ConvertMfpMatchingTemplate(string MfpTemplate, ConvertDirectionEnum direction) => throw new NotImplementedException();

    public void ClearForVerifyList() => throw new NotImplementedException();
}
