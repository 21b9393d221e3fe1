using System;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using PMDKDOTNET;
using Sample03;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

// Drives the real Form1 against the card stand-in of stubs/: its Load opens the card.
public class Form1Tests : IDisposable
{
    Form1 form;
    string message;

    // Leaves the test runner's own threads out of WinForms: otherwise the first form makes its
    // synchronization context theirs, and their work reaches the controls from other threads.
    static Form1Tests()
    {
        WindowsFormsSynchronizationContext.AutoInstall = false;
    }

    // Switches the card's interrupt off and lets the worker thread finish its last update.
    void Quiet()
    {
        PMDK.pmdk_cpld_offset_write(Card, 0x16, 0);
        Thread.Sleep(300);
    }

    // Load switches the card's interrupt on; tests that don't watch it switch it off again.
    void Start(bool interrupt = false)
    {
        form = new Form1();
        form.Show();
        if (!interrupt) Quiet();
    }

    public void Dispose()
    {
        if (form != null && !form.IsDisposed)
        {
            Quiet();
            CloseForm();
        }
        // Finalizers free drawing objects; under Mono they must not run while the next test draws.
        GC.Collect();
        GC.WaitForPendingFinalizers();
        Environment.SetEnvironmentVariable("PMDK_CARD_ID", null);
        Environment.SetEnvironmentVariable("PMDK_PLD_VERSION", null);
    }

    // Closes the form; a Close that hangs ends the test run instead of blocking it.
    void CloseForm()
    {
        using (new System.Threading.Timer(_ => Environment.FailFast("Form1 did not close"), null, 5000, Timeout.Infinite))
            form.Close();
    }

    Control Find(string name) { return form.Controls.Find(name, true)[0]; }
    void Set(string name, string text) { Find(name).Text = text; }
    void Click(string name) { ((Button)Find(name)).PerformClick(); }
    IntPtr Card { get { return (IntPtr)typeof(Form1).GetField("hcard", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form); } }
    ushort Word(uint offset) { ushort v; PMDK.pmdk_dpram_offset_read(Card, offset, out v); return v; }
    uint Dword(uint offset) { uint v; PMDK.pmdk_dpram_offset_read_U32(Card, offset, out v); return v; }

    // Handles the form's messages until the box shows the wanted text or five seconds pass.
    bool Until(string name, Func<string, bool> wanted)
    {
        for (var end = DateTime.Now.AddSeconds(5); DateTime.Now < end; Thread.Sleep(20))
        {
            Application.DoEvents();
            if (wanted(Find(name).Text)) return true;
        }
        return false;
    }

    // Runs the action while a timer closes the MessageBox it shows, keeping the box's text.
    void CloseMessageOf(Action action)
    {
        var timer = new System.Windows.Forms.Timer { Interval = 100 };
        timer.Tick += (s, e) =>
        {
            foreach (Form f in Application.OpenForms)
                if (f.GetType().Name == "MessageBoxForm")
                {
                    message = (string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f);
                    timer.Stop();
                    f.Close();
                    break;
                }
        };
        timer.Start();
        action();
        timer.Dispose();
    }

    [Fact]
    public void StartOpensCardShowsPldVersionAndEnablesInterrupt()
    {
        Environment.SetEnvironmentVariable("PMDK_PLD_VERSION", "0x23");
        Start(true);
        ushort irq;
        Assert.Equal(0, PMDK.pmdk_cpld_offset_read(Card, 0x16, out irq));
        Assert.Equal(0x81, irq);
        Assert.Equal("2.3", Find("txtpldversion").Text);
    }

    [Fact]
    public void NoCardShowsOpenFailedMessageAndClosesCleanly()
    {
        Environment.SetEnvironmentVariable("PMDK_CARD_ID", "16");
        CloseMessageOf(() => Start());
        Assert.Equal("pmdk_open() failed! Please check CardID.", message);
        form.Close();
        Assert.True(form.IsDisposed);
    }

    [Fact]
    public void GetDipSwitchShowsCardId()
    {
        Environment.SetEnvironmentVariable("PMDK_CARD_ID", "7");
        Start();
        Click("btngetdip");
        Assert.Equal("7", Find("txtdipswitch").Text);
    }

    [Fact]
    public void InterruptMonitorCountsAndShowsPositionsSigned()
    {
        Start(true);
        PMDK.pmdk_dpram_offset_write_U32(Card, 0x300, 0xFFFFFFFF);
        PMDK.pmdk_dpram_offset_write(Card, 0x334, 0x0000);
        PMDK.pmdk_dpram_offset_write(Card, 0x336, 0x0001);
        Assert.True(Until("txtIntCount", t => t != "" && int.Parse(t) > 2));
        Assert.Equal("0x3001", Find("txtIntCode").Text);
        Assert.True(Until("txtEP0", t => t == "-1"));
        Assert.True(Until("txtLP5", t => t == "65536"));
    }

    [Fact]
    public void ExecCmdWritesDacBitsThenCommandWord()
    {
        Start();
        float[] da = { 1.5f, -2f, 0.25f, 3f, 100f, -0.5f };
        for (int i = 0; i < 6; i++) Set("txtDA" + i, da[i].ToString());
        Set("txtcmdcode", "0x2505");
        Click("btnexecmd");
        for (uint i = 0; i < 6; i++)
            Assert.Equal(BitConverter.ToUInt32(BitConverter.GetBytes(da[i]), 0), Dword(0x380 + 4 * i));
        Assert.Equal(0x2505, Word(0x7FE));
        Set("txtcmdcode", "0x2504");
        Click("btnexecmd");
        Assert.Equal(0x2504, Word(0x7FE));
    }

    [Fact]
    public void ExecCmdUnknownCodeWritesNothing()
    {
        Start();
        PMDK.pmdk_dpram_offset_write(Card, 0x7FE, 0);
        PMDK.pmdk_dpram_offset_write_U32(Card, 0x380, 0);
        Set("txtDA0", "9");
        Set("txtcmdcode", "0x1234");
        Click("btnexecmd");
        Assert.Equal(0, Word(0x7FE));
        Assert.Equal(0u, Dword(0x380));
    }

    [Fact]
    public void WordWriteThenRead()
    {
        Start();
        Set("txtOffset", "0x100");
        Set("txtWrite16", "0xBEEF");
        Click("btnWrite");
        Click("btnRead");
        Assert.Equal("0xBEEF", Find("txtRead16").Text);
    }

    [Fact]
    public void DwordWriteThenRead()
    {
        Start();
        Set("txtOffset", "0x104");
        Set("txtWrite32", "0x89ABCDEF");
        Click("btnWriteU32");
        Click("btnReadU32");
        Assert.Equal("0x89ABCDEF", Find("txtRead32").Text);
    }

    [Fact]
    public void OddOffsetIsRejectedForWordAndDword()
    {
        Start();
        PMDK.pmdk_dpram_offset_write_U32(Card, 0x200, 0);
        Set("txtOffset", "0x201");
        foreach (var button in new[] { "btnWrite", "btnWriteU32" })
        {
            message = null;
            CloseMessageOf(() => Click(button));
            Assert.Equal("Only the even offset is valid.", message);
        }
        Assert.Equal(0u, Dword(0x200));
        Assert.Equal(0, Word(0x204));
    }

    [Fact]
    public void EntryWriteThenReadAtQuadOffset()
    {
        Start();
        Set("txtOffset", "0x040");
        for (int i = 1; i <= 16; i++) Set("txtW" + i, string.Format("0x{0:X4}", 0x1100 + i));
        Click("btnEntryWrite");
        Click("btnEntryRead");
        for (int i = 1; i <= 16; i++) Assert.Equal(string.Format("0x{0:X4}", 0x1100 + i), Find("txtR" + i).Text);
    }

    [Fact]
    public void EntryOffsetNotMultipleOf0x20IsRejected()
    {
        Start();
        PMDK.pmdk_dpram_offset_write(Card, 0x010, 0);
        Set("txtOffset", "0x010");
        Set("txtW1", "0x1111");
        CloseMessageOf(() => Click("btnEntryWrite"));
        Assert.Equal("Only the quad offset is valid.", message);
        Assert.Equal(0, Word(0x010));
    }

    [Fact]
    public void CloseDisablesInterruptClosesCardAndStopsWorker()
    {
        Start(true);
        Assert.True(Until("txtIntCount", t => t != ""));
        var count = Find("txtIntCount");
        var first = count.Text;
        var card = Card;
        // Closes right after an interrupt: the worker waits again, and once Close switches the
        // interrupt off no event comes to wake it.
        Assert.True(Until("txtIntCount", t => t != first));
        CloseForm();
        var seen = count.Text;
        Thread.Sleep(400);
        Application.DoEvents();
        Assert.Equal(seen, count.Text);
        ushort irq;
        Assert.Equal(-3, PMDK.pmdk_cpld_offset_read(card, 0x16, out irq));
    }
}
