/*
 * Implements a custom file-tool processing step that adds a signed amount to every byte of a
 * stream and writes the results to the output stream. Each working instance owns an
 * aCycleBytesOptions object and relays that object's change events through its own OptionsChanged
 * event. All instances share one static aCycleBytesUI control, which is rebound to the current
 * options whenever the options are assigned or the UI is requested. Process reads the input in
 * fixed-size chunks, shifts each byte, and writes the chunk out before reading the next one.
 */
using System;
using System.Windows.Forms;
using System.Drawing;


using System.IO;
using JaldeDor.Batch.Core;  // (!) a must for processing step classes

namespace CustomActionsCS
{
    public class aCycleBytes : iProcessingStep, iAction
    {
        /// <summary>
        /// Working options; replaced through the Options setter, which moves the change
        /// subscription to the new object.
        /// </summary>
        private aCycleBytesOptions _opt;
        /// <summary>
        /// Static, so one editor control is created lazily and reused by every instance;
        /// PrepareOptions points it at whichever instance's options asked last.
        /// </summary>
        private static aCycleBytesUI _opg;

        public aCycleBytes()
        {
            // options
            _opt = new aCycleBytesOptions();
            // Subscribed so that edits to the options are re-raised as this step's OptionsChanged.
            _opt.OptionsChanged += RaiseOptionsChanged;
        }

        // marker constructor: do not change
        public static iProcessingStep GetVirtualInstance()
        {
            // Uses the bool overload, which creates no options and subscribes no handler.
            return new aCycleBytes(true);
        }

        // virtual constructor: overload with marker -> do not change!
        public aCycleBytes(bool aVirtualized)
         {
               
         }

        /// <summary>
        /// Forwards with an empty property name, so AffectedPropertyName is not passed on.
        /// </summary>
        public void RaiseOptionsChanged(ProcessingStepOptionsBase aSender, string AffectedPropertyName)
        {
            if (OptionsChanged != null)
            {
                OptionsChanged(this, string.Empty);
            }
        }



        #region iProcessingStep Interface IMplementation

        string iProcessingStep.ID
        { get { return "custom_cyclebytes"; } }
        string iProcessingStep.Name
        { get { return "Cycle Bytes SDK Sample"; } }
        string iProcessingStep.ShortName
        { get { return ((iProcessingStep)this).Name; } }
        string iProcessingStep.DynamicName
        { get { return ((iProcessingStep)this).Name; } }
        string iProcessingStep.DynamicShortName
        { get { return ((iProcessingStep)this).ShortName; } }
        string iProcessingStep.Description
        {
            get { return "Increment or decrement the values of all bytes in a file by specified amount."; }
        }
        string iProcessingStep.ShortDescription
        { get { return ((iProcessingStep)this).Description; } }
        Image iProcessingStep.Picture
        { get { return null; } }
        Image iProcessingStep.Icon12
        { get { return null; } }
        ProcessingStepCategory iProcessingStep.Group
        {
            get { return ProcessingStepCategory.FileTools; }
        }
        Color iProcessingStep.Color
        {
            // change with group as needed
            get { return Color.Magenta; }
        }

        bool iProcessingStep.HasOptions
        { get { return true; } }
        ProcessingStepType iProcessingStep.Type
        { get { return ProcessingStepType.StreamAction; } }
        public event iProcessingStep.OptionsChangedEventHandler OptionsChanged;

        ProcessingStepOptionsBase iProcessingStep.Options
        {
            get { return _opt; }
            set
            {
                // Unhooking first stops the previous options object from still triggering this
                // step's event.
                _opt.OptionsChanged -= RaiseOptionsChanged;
                // Throws InvalidCastException if the assigned options are not aCycleBytesOptions.
                _opt = (aCycleBytesOptions)value;
                _opt.OptionsChanged += RaiseOptionsChanged;
                // any internal update that should be done upon options assignment goes here
                PrepareOptions();
            }
        }

        private void PrepareOptions()
        {
            if (_opg == null)
                _opg = new aCycleBytesUI();

            // Rebinds the shared control and loads the current Value into it without raising a
            // change.
            _opg.Prepare(ref _opt);
        }



        System.Windows.Forms.UserControl iProcessingStep.OptionsUI
        {
            get { PrepareOptions(); return _opg; }
        }



        #endregion




        #region iAction Interface IMplementation

        // do the work - input stream to output stream
        // use SwapStreamsAndReturn(string message, bool isSuccessful, ...) 
        // - output stream set as input stream
        // - message displayed in log window and status bar
        ProcessingObject iAction.Process(ProcessingObject input)
        {
            if (input.InputStream == null)
                return input.SwapStreamsAndReturn("No Input Stream", false, false);

            if (input.InputStream.Length == 0)
                return input.SwapStreamsAndReturn("Input Stream's length is zero!", false, false);

            // A zero shift would leave the bytes unchanged, so the step reports failure instead of
            // copying the stream.
            if (_opt.Value == 0)
            {
                return input.SwapStreamsAndReturn("Value is set to zero, no cycling is needed!", false, false);
            }
            else
            {
                // the step's implementation:
                Stream inputStream = input.InputStream;
                Stream outputStream = input.OutputStream;

                short value = _opt.Value;

                // Works in fixed-size chunks, so the file is never held in memory whole.
                byte[] buffer = new byte[100000];
                int bytes = 0;

                while (true)
                {
                    // Read returns 0 at the end of the stream, which ends the loop.
                    bytes = inputStream.Read(buffer, 0, buffer.Length);

                                        
                    if (bytes < 1)
                        break;

                    for (int i = 0; i < bytes; i++)
                    {
                        // The sum is computed as a short so that results outside 0..255 can be
                        // corrected before casting. For example, byte 250 plus 10 gives 260, which
                        // becomes 4, and byte 3 minus 5 gives -2, which becomes 254.
                        short by = (short)(buffer[i] + value);

                        if (by > 255)
                            by -= 256;
                        else if (by < 0)
                            by += 256;

                        // write the cycled byte
                        buffer[i] = (byte)by;
                    }

                    // Only the bytes actually read are written, because the last chunk is usually
                    // shorter than the buffer.
                    outputStream.Write(buffer, 0, bytes);

                }

                // drain all unwritten file data from the buffer of this stream BEFORE closing the stream
                outputStream.Flush();

                // On success the input object is returned as is rather than through
                // SwapStreamsAndReturn.
                input.WasModified = true;
                return input;
            }
        }


        #endregion


    }
}
