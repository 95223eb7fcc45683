/*
 * Drives one serial link to a device that answers each command with a framed reply, and reports
 * results only through static events. A DTFR_CClass instance builds the shared DTFR_IO port and
 * timer, then DTFRUSB_SetPropertyComunication and DTFRUSB_RequestOpenComunication configure and
 * open the port. Each send stores the command in the static INFOCMD_TXRX and starts a one-shot
 * reply timer. The DataReceived handler then waits for enough bytes, strips the framing and raises
 * a receive or end-of-sequence event. If no reply arrives, the timer raises the timeout event. All
 * state is static, so only one command can be in flight per process.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Security.Permissions;
using System.Text;
using System.Diagnostics;
using System.IO.Ports;
using System.Security;
using System.Runtime.CompilerServices;
using System.ComponentModel;

namespace DTFR_Comunication
{
    /// <summary>
    /// Owns the static events, settings and command record shared by DTFR_IO, so every instance and
    /// every subscriber sees the same port state.
    /// </summary>
    public class DTFR_CClass
    {
        #region puclic DEFINE

        /// <summary>
        /// Port read and write timeouts in milliseconds, copied into DTFR_IO and the SerialPort on
        /// each open.
        /// </summary>
        public const int CLSRX_PollingReadTimeout = 500;
        public const int CLSRX_PollingWriteTimeout = 500;
        /// <summary>
        /// Passed to SerialPort.ReadBufferSize before Open.
        /// </summary>
        public const int CLSRX_ReadBufferSizet = 4096;
        /// <summary>
        /// Interval in milliseconds of the one-shot reply timer. If no complete reply arrives
        /// within it, DTFRUSBEVNT_TimoutERROR is raised.
        /// </summary>
        public const int CLSRX_PollingOnCOM = 5000;
        #endregion

        #region  DTFRCListFR
        /// <summary>
        /// Describes one command exchange. The send methods copy it into INFOCMD_TXRX, and the
        /// receive handler fills bt_DataToRECEIVE on that copy.
        /// </summary>
        [Serializable()]
        public struct _INFOCMD_TXRX
        {
            /// <summary>
            /// Replies are ignored while this is null. Byte 1 decides whether the reply length is
            /// read as two bytes ('P') or one, so it needs at least two bytes once replies longer
            /// than three bytes arrive.
            /// </summary>
            public byte[] bt_CmdIS;
            /// <summary>
            /// Minimum count of buffered bytes the receive handler waits for before reading the
            /// whole input buffer at once.
            /// </summary>
            public int nLenForAnalizeReceived;
            /// <summary>
            /// Written to the port as is. A null value is rejected with a general error event.
            /// </summary>
            public byte[] bt_DataToSEND;
            /// <summary>
            /// Reply with framing removed and cut to its declared length.
            /// </summary>
            public byte[] bt_DataToRECEIVE;

            /// <summary>
            /// Either value at -1 makes a reply a single answer (DTFRUSBEVNT_RxFROMDTFR).
            /// Otherwise, when nNumberOfElement reaches nNumberTOTALOfElements, the reply is raised
            /// as DTFRUSBEVNT_EndRqSequencePARAMETER instead.
            /// </summary>
            public int nNumberTOTALOfElements;
            public int nNumberOfElement;

            public int nParameter;//not in used
            public int nElement_size;//not in used

            public int nIndexSequence_BLOCK;
            public int nTotalIndexSequence_BLOCKS;
            /// <summary>
            /// When the reply manager flag is off, a send with this set raises
            /// DTFRUSBEVNT_EndSendPARAMETER right after writing. When it is on, it makes
            /// RemoveSequenceDataControl drop one trailing byte instead of two.
            /// </summary>
            public bool bSendEventWhenFinishTXCommand;
        };
        /// <summary>
        /// Port settings read by DTFRUSB_RequestOpenComunication. Changes take effect only at the
        /// next open.
        /// </summary>
        public struct DTFR_ParamsComunication
        {
            /// <summary>
            /// Appended to "COM" to form the port name, so 3 gives "COM3".
            /// </summary>
            public int DTFR_ComPort;
            /// <summary>
            /// Converted to int at open. A value outside the int range throws and is reported as a
            /// communication error.
            /// </summary>
            public long DTFR_BaudRate;
            public int DTFR_DataBits;

            public Parity DTFR_DataParity;
            public StopBits DTFR_StopBits;
            public Handshake DTFR_HandShake;

            /// <summary>
            /// Milliseconds to sleep between polls while a reply is incomplete. Values below 1 are
            /// treated as 1.
            /// </summary>
            public int DTFR_SleepBetweenBytesToRead;
        }

        public delegate void Event_FinishSendParameterEventHandler(_INFOCMD_TXRX sInfoStructRx);
        public delegate void Event_EndRequestParamEventHandler(_INFOCMD_TXRX sInfoStructRx);
        public delegate void Event_ErroreOnTickClasseEventHandler();
        public delegate void Event_StatoDellaComPortEventHandler(bool bConnect);
        public delegate void Event_ErroreGenericoEventHandler(string sMessage);
        /// <summary>
        /// bRequestOpen is true when raised by the open method and false when raised by the close
        /// method. Both pass bERROR as true.
        /// </summary>
        public delegate void Event_ErroreComunicazioneEventHandler(bool bRequestOpen, bool bERROR, string sMessage);
        public delegate void Event_RicevutoDaCENTRALE_EventHandler(_INFOCMD_TXRX sInfoStructRx);

        /// <summary>
        /// Static events outlive any single instance. Handlers for receive, timeout and read errors
        /// run on the serial or timer thread, not the caller's.
        /// </summary>
        public static event Event_RicevutoDaCENTRALE_EventHandler DTFRUSBEVNT_RxFROMDTFR;
        public static event Event_EndRequestParamEventHandler DTFRUSBEVNT_EndRqSequencePARAMETER;
        public static event Event_ErroreOnTickClasseEventHandler DTFRUSBEVNT_TimoutERROR;
        public static event Event_StatoDellaComPortEventHandler DTFRUSBEVNT_StatusComunicationPort;
        public static event Event_ErroreGenericoEventHandler DTFRUSBEVNT_GeneralERROR;
        public static event Event_ErroreComunicazioneEventHandler DTFRUSBEVNT_ComunicationERROR;
        public static event Event_FinishSendParameterEventHandler DTFRUSBEVNT_EndSendPARAMETER;

        /// <summary>
        /// Current port settings, replaced as a whole by DTFRUSB_SetPropertyComunication.
        /// </summary>
        public static DTFR_ParamsComunication DTFR_ComunicationParams = new DTFR_ParamsComunication();

        /// <summary>
        /// Set by the constructor. DTFRUSB_RequestOpenComunication returns false until it is true.
        /// </summary>
        public static bool ComponentIsInitialize = false;
        /// <summary>
        /// While true, the open method raises status and error events even when its bReturnEvent
        /// argument is false. It is set by DTFRUSB_SetPropertyComunication and after a failed open.
        /// </summary>
        public static bool Dispatch_EVENT = false;
        /// <summary>
        /// True after a successful write. Cleared by the close method and by the send-complete
        /// path. The receive handler does not clear it.
        /// </summary>
        public static bool bCommandINFOCMDTXRS_Waiting = false;

        /// <summary>
        /// The single command in flight. Each send overwrites it, and events receive a copy of it
        /// because it is a struct.
        /// </summary>
        public static _INFOCMD_TXRX INFOCMD_TXRX = new _INFOCMD_TXRX();
        /// <summary>
        /// Holds the shared SerialPort and reply timer, and the receive and timeout handlers that
        /// turn port activity into DTFR_CClass events.
        /// </summary>
        public class DTFR_IO
        {
            #region DEFINE

            public const ushort CRC16_POLY = 0x1021;
            public const ushort CRC16_INIT_REM = 0x0000;
            public const ushort CRC16_FINAL_XOR = 0x0000;

            /// <summary>
            /// Copied from DTFR_SleepBetweenBytesToRead on each open.
            /// </summary>
            public static int nSleepBetweenBytesToRead = 0;
            public const ushort LEN_HEADER_SEQUENCE = 1;
            public static string GetRX_DatoCompletoREC;
            public static string GetRX;

            public static string GetRXLast;
            public static string WaitEcho;
            /// <summary>
            /// Mirrors whether the reply timer is running. The receive handler stops waiting for
            /// more bytes once this is false.
            /// </summary>
            public static bool TMR_IsSTART = false;
            public const bool TMR_START = true, TMR_STOP = false;

            public static int ReadTimeout = 0;
            public static int WriteTimeout = 0;

            /// <summary>
            /// Set to true when a port is opened. While false, the reply timer is not started and
            /// received replies are read but not dispatched.
            /// </summary>
            public static bool bManageDataReceivedFromWelranorMylos = false;
            /// <summary>
            /// True only after Open succeeds. Cleared on close, on a failed open and on a send
            /// failure.
            /// </summary>
            public static bool DMCP_OkConnect = false;
            public static SerialPort Dummy_ObjectCOM;
            /// <summary>
            /// One-shot reply timeout timer. Its Elapsed handler runs on a thread-pool thread.
            /// </summary>
            public static System.Timers.Timer Dummy_PollingOnCOM;
            /// <summary>
            /// Refers to the same SerialPort as Dummy_ObjectCOM. It is used only to attach the
            /// DataReceived handler.
            /// </summary>
            public static SerialPort EVENTI_ObjectCOM;

            /// <summary>
            /// Each construction replaces the static port and timer, so a second DTFR_CClass
            /// instance drops any port opened by the first.
            /// </summary>
            public DTFR_IO()
            {
                // Disposes a previous port and timer before the static fields are overwritten.
                Dummy_ObjectCOM?.Dispose();
                Dummy_PollingOnCOM?.Dispose();
                Dummy_ObjectCOM = new SerialPort();
                Dummy_PollingOnCOM = new System.Timers.Timer();
                Dummy_PollingOnCOM.Elapsed += new System.Timers.ElapsedEventHandler(EVENTI_PollingOnCOM);
                EVENTI_ObjectCOM = Dummy_ObjectCOM;
                EVENTI_ObjectCOM.DataReceived += new SerialDataReceivedEventHandler(EVENTI_ObjectCOM_DataReceived);
                // DataReceived fires only once at least three bytes are buffered.
                Dummy_ObjectCOM.ReceivedBytesThreshold = 3;
                // Leaves the new timer configured as one-shot and stopped.
                GestioneTIMER(false, true);
            }//New
            #endregion

            /// <summary>
            /// Strips trailing check bytes and the 0x02/0x03 frame markers in place. For an 8-byte
            /// input 02 A B C D 03 X Y with the send-event flag off, the last two bytes are
            /// dropped, leaving 02 A B C D 03. The start index becomes 1 and the count 4, so the
            /// result is A B C D. It returns false and leaves the array unchanged when the input
            /// has three bytes or fewer.
            /// </summary>
            public static bool RemoveSequenceDataControl(ref byte[] bt_DataValue)
            {
                bool bPositive = true;
                byte[] bt_Data;
                int nStartIndex = 0, nEndIndex = 0;
                string sERROR = "";

                // Shorter inputs are too small to hold a frame and would make the copy counts
                // negative.
                if (bt_DataValue.Length > 3)
                {
                    try
                    {

                        // The flag decides whether one or two trailing check bytes are removed.
                        if (INFOCMD_TXRX.bSendEventWhenFinishTXCommand)
                        {
                            bt_Data = new byte[bt_DataValue.Length - 1];
                            Array.Copy(bt_DataValue, bt_Data, bt_DataValue.Length - 1);
                        }
                        else
                        {
                            bt_Data = new byte[bt_DataValue.Length - 2];
                            Array.Copy(bt_DataValue, bt_Data, bt_DataValue.Length - 2);
                        }
                        nStartIndex = 0;
                        nEndIndex = bt_Data.Length;
                        // nEndIndex serves as the copy count, so each stripped marker lowers it by
                        // one.
                        if (bt_Data[0] == 0x02)
                        {
                            nStartIndex = 1;
                            nEndIndex--;
                        }
                        if (bt_Data[bt_Data.Length - 1] == 0x03)
                            nEndIndex--;

                        bt_DataValue = new byte[nEndIndex];
                        // Copies nEndIndex bytes starting after any 0x02, which drops a trailing
                        // 0x03 as well.
                        Array.ConstrainedCopy(bt_Data, nStartIndex, bt_DataValue, 0, nEndIndex);

                    }
                    catch (System.ArgumentNullException e)
                    {
                        sERROR = e.Message;
                    }
                    catch (System.ArgumentException e)
                    {
                        sERROR = e.Message;
                    }
                    catch (System.RankException e)
                    {
                        sERROR = e.Message;
                    }
                    catch (System.ArrayTypeMismatchException e)
                    {
                        sERROR = e.Message;
                    }
                    catch (System.InvalidCastException e)
                    {
                        sERROR = e.Message;
                    }
                    // Copy failures are reported through DTFRUSBEVNT_GeneralERROR, and the method
                    // then returns false.
                    if (sERROR.Length > 0)
                    {
                        DTFRUSB_AnalyzeERROR(sERROR, " ", " ", false);
                        bPositive = false;
                    }
                }
                else
                {
                    bPositive = false;
                }
                return bPositive;
            }

            #region Private and public methods of DTFR_IO class
            /// <summary>
            /// Resets the command record. Setting the counters to -1 marks any later reply as a
            /// single answer until a send supplies real counters.
            /// </summary>
            public static void Initialize_INFOCMD_TXRX()
            {
                INFOCMD_TXRX.bt_CmdIS = null;
                INFOCMD_TXRX.nLenForAnalizeReceived = 0;
                INFOCMD_TXRX.bt_DataToSEND = null;
                INFOCMD_TXRX.bt_DataToRECEIVE = null;
                INFOCMD_TXRX.nNumberTOTALOfElements = -1;
                INFOCMD_TXRX.nNumberOfElement = -1;
                INFOCMD_TXRX.nElement_size = -1;
                INFOCMD_TXRX.nParameter = -1;
            }

            /// <summary>
            /// Stops the reply timer and empties both port buffers, so a failed read does not leave
            /// stale bytes for the next reply, then raises error code 99.
            /// </summary>
            private static void EVENTI_ObjectCOM_DataReceived_ERRORE(string ex)
            {
              

                GestioneTIMER(false, false);
                if (Dummy_ObjectCOM.IsOpen)
                {
                    Dummy_ObjectCOM.DiscardInBuffer();
                    Dummy_ObjectCOM.DiscardOutBuffer();
                }

                DTFR_CClass.DTFRUSB_GenericERROR("[ERRORCOMUNICATION:99]");
            }

            /// <summary>
            /// Runs on the serial port's event thread. It polls until nLenForAnalizeReceived bytes
            /// are buffered or the reply timer stops, reads everything buffered, strips framing and
            /// raises one event per reply.
            /// </summary>
            private static void EVENTI_ObjectCOM_DataReceived(object sender, SerialDataReceivedEventArgs e)
            {
                byte[] bt_DataIn = new byte[1035];
                System.IO.Stream strSerial;
                int nReadByte = 0;
                string sERROR = "";
                // Bytes arriving before any command has been sent are left in the buffer.
                if (INFOCMD_TXRX.bt_CmdIS == null)
                    return;

                try
                {
                    strSerial = Dummy_ObjectCOM.BaseStream;
                    // Polls instead of reading partial data, because the reply must be complete
                    // before its length bytes can be read.
                    while (true)
                    {
                        //64/AE/8E/84/FD/0B/??/??/??/??/0F/0B/10/07/??/??/??/??/??/??/C9/03
                        if (!(Dummy_ObjectCOM.BytesToRead < INFOCMD_TXRX.nLenForAnalizeReceived))
                        {
                            // Reads every buffered byte, which can be more than the requested
                            // minimum.
                            bt_DataIn = new byte[Dummy_ObjectCOM.BytesToRead];
                            nReadByte = strSerial.Read(bt_DataIn, 0, bt_DataIn.Length);
                            break;
                        }
                        else
                        {
                            // The timer started by the send keeps running while the reply comes in; once it
                            // has fired (timeout raised) the short reply is given up.
                            if (!TMR_IsSTART)
                                return;
                            // Sleeps at least 1 ms, so a zero setting does not spin.
                            System.Threading.Thread.Sleep(Math.Max(nSleepBetweenBytesToRead, 1));
                        }
                    }

                }
                catch (System.ArgumentNullException es)
                {
                    sERROR = es.Message;
                }
                catch (System.ArgumentOutOfRangeException es)
                {
                    sERROR = es.Message;
                }
                catch (System.ArgumentException es)
                {
                    sERROR = es.Message;
                }
                catch (System.NotSupportedException es)
                {
                    sERROR = es.Message;
                }
                catch (System.ObjectDisposedException es)
                {
                    sERROR = es.Message;
                }
                catch (System.InvalidOperationException es)
                {
                    sERROR = es.Message;
                }

                // Any read failure clears both buffers and is reported as error code 99 instead of
                // being analysed.
                if (sERROR.Length > 0)
                {
                    EVENTI_ObjectCOM_DataReceived_ERRORE(sERROR);
                    return;

                }
                else if (nReadByte >= INFOCMD_TXRX.nLenForAnalizeReceived && bManageDataReceivedFromWelranorMylos)
                {

                    // Stops the timeout once a complete reply is in hand. The return value of
                    // RemoveSequenceDataControl is not checked, so an input of three bytes or
                    // fewer keeps its framing.
                    GestioneTIMER(false, false);

                    /*++++++++COMPLETE DATA TO ANALIZE++*/
                    RemoveSequenceDataControl(ref bt_DataIn);
                    /*+++++++++++++++++++++++++++++++++++*/


                    if (bt_DataIn.Length > 3)
                    {
                        /*++++++++NO MORE AN ANALYZE DATA++++++++*/
                        if (INFOCMD_TXRX.bt_CmdIS[1] == 'P')
                        {
                            // The length is little-endian in bytes 1 and 2. For example, 0x10 0x00
                            // gives 16, and Array.Resize trims or zero-pads the array to 19 bytes.
                            ushort nDataLength = (ushort)(bt_DataIn[1] + bt_DataIn[2] * 256);
                            Array.Resize(ref bt_DataIn, nDataLength + 1 + 2);//+CRC+GUS+MULTISTREAM
                        }
                        else
                        {
                            // A single length byte at index 1. For example, 5 resizes the array to
                            // 7 bytes.
                            ushort nDataLength = bt_DataIn[1];
                            Array.Resize(ref bt_DataIn, nDataLength + 1 + 1);//+CRC+GUS+MULTISTREAM
                        }

                        INFOCMD_TXRX.bt_DataToRECEIVE = bt_DataIn;
                        // Without sequence counters, the reply goes out as a single answer.
                        if (INFOCMD_TXRX.nNumberOfElement == -1 || INFOCMD_TXRX.nNumberTOTALOfElements == -1)
                        {
                            DTFRUSB_RxFromEngine(INFOCMD_TXRX);
                        }
                        else/*++++++++TEST IF LAST SINGLE ELEMENT OR MULTIPLE+++++++++++*/
                        {
                            // The last element of a sequence also clears the port buffers before
                            // the end-of-sequence event is raised.
                            if (INFOCMD_TXRX.nNumberOfElement >= INFOCMD_TXRX.nNumberTOTALOfElements)
                            {

                                Dummy_ObjectCOM.DiscardInBuffer();
                                Dummy_ObjectCOM.DiscardOutBuffer();
                                DTFRUSB_RXParameterFinished(INFOCMD_TXRX);
                            }
                            else
                                DTFRUSB_RxFromEngine(INFOCMD_TXRX);
                        }
                    }
                    else
                    {
                        // Short replies skip the length trim but are still raised as received
                        // data.
                        if (bt_DataIn.Length != 0)
                        {
                            INFOCMD_TXRX.bt_DataToRECEIVE = bt_DataIn;
                            DTFRUSB_RxFromEngine(INFOCMD_TXRX);
                        }
                    }

                    // Drops any bytes that followed the reply, so they are not read as the start
                    // of the next one.
                    if (Dummy_ObjectCOM.IsOpen)
                    {
                        Dummy_ObjectCOM.DiscardInBuffer();
                        Dummy_ObjectCOM.DiscardOutBuffer();
                    }
                }
            }

            /// <summary>
            /// Controls the reply timer. With bInitialize set, it configures and stops the timer.
            /// bStato true starts it, but only while replies are managed. Any other call stops it.
            /// TMR_IsSTART is kept in step on every path.
            /// </summary>
            public static void GestioneTIMER(bool bStato, bool bInitialize = false)
            {
                if (bInitialize)
                {
                    TMR_IsSTART = false;
                    // Enabled=true starts the timer, and Stop right after leaves it idle with the
                    // 5000 ms interval and AutoReset off, so each later Start fires Elapsed once.
                    Dummy_PollingOnCOM.Enabled = true;
                    Dummy_PollingOnCOM.Interval = DTFR_CClass.CLSRX_PollingOnCOM;
                    Dummy_PollingOnCOM.Stop();
                    Dummy_PollingOnCOM.AutoReset = false;
                    return;
                }
                // A timer already marked as running is not restarted, so repeated calls do not
                // extend the timeout.
                if (bStato)
                {
                    if (bManageDataReceivedFromWelranorMylos)
                    {
                        if (TMR_IsSTART == false)
                            Dummy_PollingOnCOM.Start();
                        TMR_IsSTART = true;
                        return;
                    }
                    else
                    {
                        Dummy_PollingOnCOM.Stop();
                        TMR_IsSTART = false;
                        return;
                    }
                }
                else
                {
                    // Stop is skipped when the flag says the timer is idle.
                    if (TMR_IsSTART)
                        Dummy_PollingOnCOM.Stop();
                    TMR_IsSTART = false;
                    return;
                }
            }

            /// <summary>
            /// Fires when no complete reply arrived in time. The timeout event is raised only while
            /// the port is still open.
            /// </summary>
            private static void EVENTI_PollingOnCOM(object source, System.Timers.ElapsedEventArgs e)
            {
                GestioneTIMER(false, false);
                if (Dummy_ObjectCOM.IsOpen == true)
                    DTFR_CClass.DTFRUSB_ErrorOnTimeout();
            }
            #endregion
        }
        #endregion


        #region METODI DATTIVI Dispose DTFR
        /// <summary>
        /// Stops the timer, flushes and closes the port, then disposes both shared objects. Any
        /// failure becomes a general error event.
        /// </summary>
        public void DTFRUSB_Dispose()
        {
            try
            {
                DTFR_IO.GestioneTIMER(false, false);

                if (DTFR_IO.Dummy_ObjectCOM.IsOpen)
                {
                    DTFR_IO.Dummy_ObjectCOM.DiscardInBuffer();
                    DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
                    DTFR_IO.Dummy_ObjectCOM.BaseStream.Flush();
                    DTFR_IO.Dummy_ObjectCOM.Close();
                }
                DTFR_IO.Dummy_ObjectCOM.Dispose();
                DTFR_IO.Dummy_PollingOnCOM.Dispose();
            }
            catch (Exception e)
            {
                DTFRUSB_AnalyzeERROR(e.Message, e.Source, e.StackTrace, false);
            }
            finally
            {

            }
        }

        /// <summary>
        /// Disposes a component and returns. Nulling the parameter does not affect the caller's
        /// reference, and the recursive call ends at the null check.
        /// </summary>
        private void DestroyComponent(IComponent component)
        {
            if (component == null)
                return;

            try
            {
                if (component != null)
                {
                    component.Dispose();
                    component = null;
                    DestroyComponent(component);
                }

            }
            catch (Exception e)
            {
                DTFRUSB_AnalyzeERROR(e.Message, e.Source, e.StackTrace, false);
            }
        }

        /// <summary>
        /// Discards pending input and output only when the port is open.
        /// </summary>
        public void DTFRUSB_ClearSerialBuffer()
        {

            if (DTFR_IO.Dummy_ObjectCOM.IsOpen == true)
            {
                DTFR_IO.Dummy_ObjectCOM.DiscardInBuffer();
                DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
            }
        }
        #endregion



        #region SetProperty*************************************************************

        /// <summary>
        /// Stores new settings for the next open and turns on event dispatch for open results.
        /// </summary>
        public void DTFRUSB_SetPropertyComunication(DTFR_ParamsComunication value)
        {
            DTFR_ComunicationParams = value;
            Dispatch_EVENT = true;
        }

        #endregion

        #region base component
        /// <summary>
        /// Must run before any open, because it creates the shared port and timer and marks the
        /// component as initialized.
        /// </summary>
        public DTFR_CClass()
        {
            bCommandINFOCMDTXRS_Waiting = false;
            // The instance is discarded. Its constructor only fills DTFR_IO's static fields.
            new DTFR_IO();
            DTFR_IO.Initialize_INFOCMD_TXRX();
            ComponentIsInitialize = true;

        }
        #endregion

        #region CONNESSIONE DTFR
        /// <summary>
        /// Closes any open port, applies DTFR_ComunicationParams, opens the port and raises
        /// DTFRUSBEVNT_StatusComunicationPort with the result. It returns true only when the port
        /// ends up open. Exceptions, such as a bad port name or an overflowing baud rate, raise
        /// DTFRUSBEVNT_ComunicationERROR and return false.
        /// </summary>
        public bool DTFRUSB_RequestOpenComunication(bool bReturnEvent = true)
        {
            /*
             [DESCCRIPTION]
             This function allows instantiation of the serial paths on the ports selected.
             In the summary indicator "Dummy_ObjectCOM" are assigned all parameters for the creation of the serial path.
             With function ".Open()" is created serial path.
             If the channel is open correctly, the flag DMCP_OkConnect is set to TRUE.
            */


            string sERROR = "";
            bool bReturnValue = false;
            // No port object exists until the constructor has run.
            if (!ComponentIsInitialize) return false;

            try
            {
                bReturnValue = false;
                DTFR_IO.DMCP_OkConnect = false;
                // Turns on reply handling and reply timeouts for every later send.
                DTFR_IO.bManageDataReceivedFromWelranorMylos = true;

                // An open port is closed first, so the new settings apply to a fresh Open.
                if (DTFR_IO.Dummy_ObjectCOM.IsOpen == true)
                {
                    DTFR_IO.Dummy_ObjectCOM.DiscardInBuffer();
                    DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
                    DTFR_IO.Dummy_ObjectCOM.BaseStream.Flush();
                    DTFR_IO.Dummy_ObjectCOM.Close();
                }

                DTFR_IO.Dummy_ObjectCOM.PortName = "COM" + Convert.ToString(DTFR_ComunicationParams.DTFR_ComPort);
                DTFR_IO.Dummy_ObjectCOM.BaudRate = Convert.ToInt32(DTFR_ComunicationParams.DTFR_BaudRate);
                DTFR_IO.Dummy_ObjectCOM.DataBits = DTFR_ComunicationParams.DTFR_DataBits;
                DTFR_IO.Dummy_ObjectCOM.Parity = DTFR_ComunicationParams.DTFR_DataParity;
                DTFR_IO.Dummy_ObjectCOM.StopBits = DTFR_ComunicationParams.DTFR_StopBits;

                DTFR_IO.nSleepBetweenBytesToRead = DTFR_ComunicationParams.DTFR_SleepBetweenBytesToRead;
                DTFR_IO.ReadTimeout = DTFR_CClass.CLSRX_PollingReadTimeout;
                DTFR_IO.WriteTimeout = DTFR_CClass.CLSRX_PollingWriteTimeout;

                DTFR_IO.Dummy_ObjectCOM.Handshake = DTFR_ComunicationParams.DTFR_HandShake;

                // SerialPort rejects a ReadBufferSize change while the port is open, so it is set
                // before Open.
                DTFR_IO.Dummy_ObjectCOM.ReadBufferSize = DTFR_CClass.CLSRX_ReadBufferSizet;
                DTFR_IO.Dummy_ObjectCOM.ReadTimeout = DTFR_IO.ReadTimeout;
                DTFR_IO.Dummy_ObjectCOM.WriteTimeout = DTFR_IO.WriteTimeout;
                DTFR_IO.Dummy_ObjectCOM.DiscardNull = false;


                // Throws on an invalid or busy port. The catch below reports this.
                DTFR_IO.Dummy_ObjectCOM.Open();

                if (DTFR_IO.Dummy_ObjectCOM.IsOpen == true)
                    DTFR_IO.DMCP_OkConnect = true;


                #region ENGINE STATUS
                if (DTFR_IO.DMCP_OkConnect == true)
                {
                    bReturnValue = true;
                    if (Dispatch_EVENT || bReturnEvent)
                    {
                        if (DTFRUSBEVNT_StatusComunicationPort != null)
                        {
                            DTFRUSBEVNT_StatusComunicationPort(true);
                        }
                    }
                    // Leaves the reply timer stopped until the first send.
                    DTFR_IO.GestioneTIMER(false, true);
                }
                else
                {
                    bReturnValue = false;
                    if (DTFR_IO.Dummy_ObjectCOM.IsOpen == true)
                    {
                        DTFR_IO.Dummy_ObjectCOM.DiscardInBuffer();
                        DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
                        DTFR_IO.Dummy_ObjectCOM.BaseStream.Flush();
                        DTFR_IO.Dummy_ObjectCOM.Close();
                    }
                    DTFR_IO.DMCP_OkConnect = false;
                    if (Dispatch_EVENT || bReturnEvent)
                    {
                        if (DTFRUSBEVNT_StatusComunicationPort != null)
                        {
                            DTFRUSBEVNT_StatusComunicationPort(false);
                        }
                    }
                    // Later opens then report their status even when called with bReturnEvent
                    // false.
                    Dispatch_EVENT = true;
                }
                #endregion

            }
            catch (Exception e)
            {
                // The same fixed prefix is used for every exception, whether or not the port
                // number was the cause.
                sERROR = "Numero di porta non valido!\n" + e.Message;
                if (Dispatch_EVENT || bReturnEvent)
                    if (DTFRUSBEVNT_ComunicationERROR != null)
                    {
                        DTFRUSBEVNT_ComunicationERROR(true, true, sERROR);
                    }
                bReturnValue = false;
            }
            return bReturnValue;
        }
        #endregion
        #region CHIUSURA DTFR
        /// <summary>
        /// Stops the reply timer and closes the port. It returns true only when an open port was
        /// closed. When the port was already closed, it disposes the port object, raises the status
        /// event and returns false.
        /// </summary>
        public bool DTFRUSB_RequestCloseComunication(bool bReturnEvent = true)
        {
            /*
             [DESCCRIPTION]
             This function performs the closing function of the serial port
            */

            string sERROR = "";
            bool bReturnValue = false;

            try
            {
                DTFR_IO.GestioneTIMER(false, false);

                // On this path the SerialPort is disposed, not only closed.
                if (!DTFR_IO.Dummy_ObjectCOM.IsOpen)
                {
                    DTFR_IO.Dummy_ObjectCOM.Dispose();
                    DTFR_IO.DMCP_OkConnect = false;
                    bCommandINFOCMDTXRS_Waiting = false;
                    if (bReturnEvent)
                    {
                        if (DTFRUSBEVNT_StatusComunicationPort != null)
                        {
                            DTFRUSBEVNT_StatusComunicationPort(false);
                        }
                    }

                    // The waiting flag was already cleared above.
                    return false;
                }

                bReturnValue = true;

                DTFR_IO.DMCP_OkConnect = false;
                if (DTFR_IO.Dummy_ObjectCOM.IsOpen == true)
                {
                    DTFR_IO.Dummy_ObjectCOM.DiscardInBuffer();
                    DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
                    DTFR_IO.Dummy_ObjectCOM.BaseStream.Flush();
                    DTFR_IO.Dummy_ObjectCOM.Close();
                }


                if (bReturnEvent)
                {
                    if (DTFRUSBEVNT_StatusComunicationPort != null)
                    {
                        DTFRUSBEVNT_StatusComunicationPort(false);
                    }
                }
                bCommandINFOCMDTXRS_Waiting = false;
            }
            catch (Exception e)
            {
                sERROR = ("Comunication ERROR!\n" + e.Message);

                if (bReturnEvent)
                    if (DTFRUSBEVNT_ComunicationERROR != null)
                    {
                        DTFRUSBEVNT_ComunicationERROR(false, true, sERROR);
                    }
                bReturnValue = false;
            }
            // Cleared on every path that reaches the end, including after an exception.
            bCommandINFOCMDTXRS_Waiting = false;

            return bReturnValue;
        }
        #endregion
        #region Function to transmit


        /// <summary>
        /// Async mode is fire-and-forget: the call returns at the first await and errors come back
        /// only as events.
        /// </summary>
        public void DTFRUSB_SendBytesToComPort(_INFOCMD_TXRX sSendInfoStruct, bool bUseAsyncTX = false)
        {
            if (bUseAsyncTX)
                DTFRUSB_ASYNCSendBytesToComPort(sSendInfoStruct);
            else
                DTFRUSB_SYNCSendBytesToComPort(sSendInfoStruct);
        }

        /// <summary>
        /// Same flow as the synchronous send, but the write is awaited. Being async void, it lets
        /// no exception reach the caller, and the catch turns them into error code 01 and a
        /// disconnected status.
        /// </summary>
        private async void DTFRUSB_ASYNCSendBytesToComPort(_INFOCMD_TXRX sSendInfoStruct)
        {
            /*
             [DESCRIPTION]
             With this function is possible transmit an array of bytes the serial path created with the method "DTFR_CClass".
            */

            #region Define of variables

            INFOCMD_TXRX = sSendInfoStruct;
            // Resets the timer to stopped before the new command. A timeout left over from a
            // previous send cannot fire for this one.
            DTFR_IO.GestioneTIMER(false, true);
            #endregion

            try
            {
                if (!DTFR_IO.Dummy_ObjectCOM.IsOpen)
                {
                    DTFR_IO.DMCP_OkConnect = false;
                    DTFR_IO.GestioneTIMER(false, false);
                    if (DTFRUSBEVNT_StatusComunicationPort != null)
                        DTFRUSBEVNT_StatusComunicationPort(false);
                    return;
                }

                if (INFOCMD_TXRX.bt_DataToSEND == null)
                {
                    DTFR_IO.GestioneTIMER(false, false);
                    if (DTFRUSBEVNT_GeneralERROR != null)
                        DTFRUSBEVNT_GeneralERROR("ERROR: Empty Transmit Buffer!!");
                    return;
                }
                // Only the output buffer is cleared, so input already received stays available for
                // the reply check.
                DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
                DTFR_IO.GetRX_DatoCompletoREC = "";
                DTFR_IO.GetRX = "";

                var sMyStream = DTFR_IO.Dummy_ObjectCOM.BaseStream;

                // The reply timer starts only after the write completes.
                await sMyStream.WriteAsync(INFOCMD_TXRX.bt_DataToSEND, 0, INFOCMD_TXRX.bt_DataToSEND.Length);

                bCommandINFOCMDTXRS_Waiting = true;
                // Starts the timeout only when replies are managed. Otherwise it just stops the
                // timer.
                DTFR_IO.GestioneTIMER(true, false);

                // Without reply handling, the completed write is reported as the end of the send
                // instead.
                if (INFOCMD_TXRX.bSendEventWhenFinishTXCommand && DTFR_IO.bManageDataReceivedFromWelranorMylos == false)
                {
                    bCommandINFOCMDTXRS_Waiting = false;
                    DTFR_IO.GestioneTIMER(false, false);
                    DTFRUSB_TXParameterFinished(INFOCMD_TXRX);
                    // Clears the flag on the stored copy only. The caller's struct keeps its
                    // value.
                    INFOCMD_TXRX.bSendEventWhenFinishTXCommand = false;
                }

            }
            catch (Exception)
            {
                // Any write failure marks the link as down and raises both a generic error and a
                // disconnected status.
                DTFR_IO.DMCP_OkConnect = false;
                DTFR_IO.GestioneTIMER(false, false);
                DTFRUSB_GenericERROR("[ERRORCOMUNICATION:01]");
                if (DTFRUSBEVNT_StatusComunicationPort != null)
                    DTFRUSBEVNT_StatusComunicationPort(false);
            }
        }

        /// <summary>
        /// Blocking version of the send. The calling thread waits for the write, up to the 500 ms
        /// write timeout set at open.
        /// </summary>
        private void DTFRUSB_SYNCSendBytesToComPort(_INFOCMD_TXRX sSendInfoStruct)
        {
            /*
              [DESCRIPTION]
              With this function is possible transmit an array of bytes the serial path created with the method "DTFR_CClass".
             */

            #region Define of variables

            INFOCMD_TXRX = sSendInfoStruct;
            DTFR_IO.GestioneTIMER(false, true);
            #endregion

            try
            {
                if (!DTFR_IO.Dummy_ObjectCOM.IsOpen)
                {
                    DTFR_IO.DMCP_OkConnect = false;
                    DTFR_IO.GestioneTIMER(false, false);
                    if (DTFRUSBEVNT_StatusComunicationPort != null)
                        DTFRUSBEVNT_StatusComunicationPort(false);
                    return;
                }

                if (INFOCMD_TXRX.bt_DataToSEND == null)
                {
                    DTFR_IO.GestioneTIMER(false, false);
                    if (DTFRUSBEVNT_GeneralERROR != null)
                        DTFRUSBEVNT_GeneralERROR("ERROR: Empty Transmit Buffer!!");
                    return;
                }
                DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
                DTFR_IO.GetRX_DatoCompletoREC = "";
                DTFR_IO.GetRX = "";

                var sMyStream = DTFR_IO.Dummy_ObjectCOM.BaseStream;

                // A write timeout or I/O error goes to the catch below.
                sMyStream.Write(INFOCMD_TXRX.bt_DataToSEND, 0, INFOCMD_TXRX.bt_DataToSEND.Length);

                bCommandINFOCMDTXRS_Waiting = true;
                DTFR_IO.GestioneTIMER(true, false);

                if (INFOCMD_TXRX.bSendEventWhenFinishTXCommand && DTFR_IO.bManageDataReceivedFromWelranorMylos == false)
                {
                    bCommandINFOCMDTXRS_Waiting = false;
                    DTFR_IO.GestioneTIMER(false, false);
                    DTFRUSB_TXParameterFinished(INFOCMD_TXRX);
                    INFOCMD_TXRX.bSendEventWhenFinishTXCommand = false;
                }

            }
            catch (Exception)
            {
                DTFR_IO.DMCP_OkConnect = false;
                DTFR_IO.GestioneTIMER(false, false);
                DTFRUSB_GenericERROR("[ERRORCOMUNICATION:01]");
                if (DTFRUSBEVNT_StatusComunicationPort != null)
                    DTFRUSBEVNT_StatusComunicationPort(false);
            }
        }
        #endregion
        #region Static Methods

        /// <summary>
        /// Formats a message from an exception's parts and raises it through
        /// DTFRUSBEVNT_GeneralERROR.
        /// </summary>
        public static void DTFRUSB_AnalyzeERROR(string sMessageERROR, string sSource, string sStackTrace, bool bViewMessageButNoSendEvent = false)
        {

            // The separators are literal backslash-n character pairs, not line breaks.
            string sMessageReceive = ("ERROR" +
                          "\\n" + "\\n" +
                          "Message:" + sMessageERROR + "\\n" +
                          "Module :" + sSource + "\\n" + "\\n" +
                          "StackTrace: " + sStackTrace);

            if (!bViewMessageButNoSendEvent)
            {
                if (DTFRUSBEVNT_GeneralERROR != null)
                {
                    DTFRUSBEVNT_GeneralERROR(sMessageReceive);
                }
            }
            else
            {
                DTFRUSBEVNT_GeneralERROR(sMessageReceive);
            }
        }
        /// <summary>
        /// Raises DTFRUSBEVNT_GeneralERROR with the given text when it has subscribers, and does
        /// nothing otherwise.
        /// </summary>
        public static void DTFRUSB_GenericERROR(string sMessageReceive)
        {
            if (DTFRUSBEVNT_GeneralERROR != null)
            {
                DTFRUSBEVNT_GeneralERROR(sMessageReceive);
            }
        }

        /// <summary>
        /// Each of these raisers checks for subscribers first, so an event with no handlers is
        /// skipped silently.
        /// </summary>
        public static void DTFRUSB_RxFromEngine(_INFOCMD_TXRX sInfoStructRx)
        {
            if (DTFRUSBEVNT_RxFROMDTFR != null)
                DTFRUSBEVNT_RxFROMDTFR(sInfoStructRx);
        }
        /// <summary>
        /// Raised for the last element of a counted sequence.
        /// </summary>
        public static void DTFRUSB_RXParameterFinished(_INFOCMD_TXRX sInfoStructRx)
        {
            if (DTFRUSBEVNT_EndRqSequencePARAMETER != null)
                DTFRUSBEVNT_EndRqSequencePARAMETER(sInfoStructRx);
        }

        /// <summary>
        /// Raised only by the send methods, for commands sent without reply handling.
        /// </summary>
        public static void DTFRUSB_TXParameterFinished(_INFOCMD_TXRX sInfoStructRx)
        {
            if (DTFRUSBEVNT_EndSendPARAMETER != null)
                DTFRUSBEVNT_EndSendPARAMETER(sInfoStructRx);
        }

        /// <summary>
        /// Raised only by the timer handler while the port is open.
        /// </summary>
        public static void DTFRUSB_ErrorOnTimeout()
        {
            if (DTFRUSBEVNT_TimoutERROR != null)
            {
                // Buffers are cleared only when a handler is attached, so without subscribers a
                // late partial reply stays buffered.
                DTFR_IO.Dummy_ObjectCOM.DiscardInBuffer();
                DTFR_IO.Dummy_ObjectCOM.DiscardOutBuffer();
                DTFRUSBEVNT_TimoutERROR();
            }
        }
        #endregion
    }
}
