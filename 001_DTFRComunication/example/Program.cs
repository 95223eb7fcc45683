// Example caller of DTFR_CClass: opens COM<n> (9600 8N1), sends the hex bytes given after it, prints every event, closes.
// Usage: dotnet run --project 001_DTFRComunication/example -- <n> <hex bytes, e.g. 02 41 01 03>
using System;
using System.IO.Ports;
using System.Linq;
using System.Threading;
using DTFR_Comunication;

// The event handlers are attached to the class itself, not to the instance. Any of the five
// handlers that set done (general error, timeout, reply, end of sequence, end of send) ends the
// wait below, so the program stops as soon as the first of them arrives.
var done = new ManualResetEventSlim();
var dtfr = new DTFR_CClass();
DTFR_CClass.DTFRUSBEVNT_StatusComunicationPort += open => Console.WriteLine($"StatusComunicationPort({open})");
DTFR_CClass.DTFRUSBEVNT_ComunicationERROR += (rq, err, msg) => Console.WriteLine($"ComunicationERROR({rq}, {err}, {msg})");
DTFR_CClass.DTFRUSBEVNT_GeneralERROR += msg => { Console.WriteLine($"GeneralERROR({msg})"); done.Set(); };
DTFR_CClass.DTFRUSBEVNT_TimoutERROR += () => { Console.WriteLine("TimoutERROR"); done.Set(); };
DTFR_CClass.DTFRUSBEVNT_RxFROMDTFR += rx => { Console.WriteLine($"RxFROMDTFR({Convert.ToHexString(rx.bt_DataToRECEIVE)})"); done.Set(); };
DTFR_CClass.DTFRUSBEVNT_EndRqSequencePARAMETER += rx => { Console.WriteLine($"EndRqSequencePARAMETER({Convert.ToHexString(rx.bt_DataToRECEIVE)})"); done.Set(); };
DTFR_CClass.DTFRUSBEVNT_EndSendPARAMETER += rx => { Console.WriteLine("EndSendPARAMETER"); done.Set(); };

dtfr.DTFRUSB_SetPropertyComunication(new DTFR_CClass.DTFR_ParamsComunication
{
    DTFR_ComPort = int.Parse(args[0]), DTFR_BaudRate = 9600, DTFR_DataBits = 8,
    DTFR_DataParity = Parity.None, DTFR_StopBits = StopBits.One, DTFR_HandShake = Handshake.None,
    DTFR_SleepBetweenBytesToRead = 10
});
if (dtfr.DTFRUSB_RequestOpenComunication())
{
    // Each argument after the port number is read as one hex byte, so "02 41 01 03" gives four
    // bytes. An argument that is not hex throws FormatException here.
    byte[] tx = args.Skip(1).Select(h => Convert.ToByte(h, 16)).ToArray();
    var cmd = DTFR_CClass.INFOCMD_TXRX;
    // The command is taken as the first two bytes: the STX and the command letter.
    cmd.bt_CmdIS = tx.Take(2).ToArray();
    cmd.bt_DataToSEND = tx;
    // reply: STX, command, length (2 bytes for 'P'), the data, ETX, CRC16
    cmd.nLenForAnalizeReceived = tx.Length + (tx.Length > 1 && tx[1] == 'P' ? 7 : 6);
    dtfr.DTFRUSB_SendBytesToComPort(cmd);
    // The wait is the polling interval in whole seconds plus two. For example, 3500 ms gives 3 + 2
    // = 5 s. The port is closed whether or not an event came.
    done.Wait(TimeSpan.FromSeconds(DTFR_CClass.CLSRX_PollingOnCOM / 1000 + 2));
    dtfr.DTFRUSB_RequestCloseComunication();
}
// Dispose runs even when the port failed to open.
dtfr.DTFRUSB_Dispose();
