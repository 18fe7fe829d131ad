/*
 * Holds the serializable shift amount for the step, defaulting to 1. Changes raise the base
 * class's OptionsChanged unless the base Silent flag is set.
 */
using System;

using JaldeDor.Batch.Core;

namespace CustomActionsCS
{
    [Serializable()]
    public class aCycleBytesOptions : ProcessingStepOptionsBase
    {

        private short _Value = 1;
        public short Value
        {
            get { return _Value; }
            set
            {
                _Value = value;
                // While Silent is set the value is stored without notifying listeners.
                if (!Silent)
                {
                    object sender = this;
                    RaiseOptionsChanged(ref sender, "value");
                }
            }
        }

        /// <summary>
        /// aShort is ignored, so both forms give the same text, such as "Cycle bytes: 1".
        /// </summary>
        public override string Summary(bool aShort = true)
        {
            return string.Format("Cycle bytes: {0}", _Value);
        }


    }
}
