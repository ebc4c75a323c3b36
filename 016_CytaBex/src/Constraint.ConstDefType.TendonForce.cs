/*
 * Reads the axial force of a tendon object from the model and reduces it to a single constraint
 * value. CheckValidity asks the model for the tendon's GUID to confirm it exists.
 * RetrieveConstraintValue gets tendon results through Results.FrameForce, uses only the P array,
 * and picks the first row, the last row, the maximum or the minimum according to Location.
 * Serialization writes and reads a class version ahead of the base class data, in matching order.
 */
using System;
using ZenleLixAPIv1;
using ZENLELIX.Serializer;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;

namespace CytaBex
{
    
    /// <summary>
    /// Constraint definition bound to a tendon object by its Name; Component is not read, since
    /// only axial force is returned.
    /// </summary>
    [Serializable]
    [ComVisible(false)]
    internal class ConstraintDefTypeTendonTension : ConstraintDefinitionBase
    {
        
        // Constructor
        public ConstraintDefTypeTendonTension()
        {
        }
        
        /// <summary>
        /// Fixed tag for this definition class, distinct from the link force class's tag.
        /// </summary>
        public override int ClassTypeTag
        {
            get
            {
                return 9;
            }
        }
        
        // 
        // Needed methods and properties inherited from ConstraintDefinitionBase
        // 
        
        public override string Type
        {
            get
            {
                return "Tendon Tension";
            }
        }
        
        // Needed methods and properties dealing with the associated object (in the case of links, 
        // frames and shells) from ConstraintDefinitionBase
        
        public override bool CheckValidity(ref cPlugin plugin)
        {
            string GUID = "";
            // Only the return code is used: nonzero means the model has no tendon by this name, so
            // the constraint is reported invalid.
            if ((plugin.sapModel.TendonObj.GetGUID(this.Name, ref GUID) != 0))
            {
                return false;
            }
            else
            {
                return true;
            }
        }
        
        // Needed methods and properties dealing with the value of the output parameter
        /// <param name="plugin">The plugin</param>
        /// <returns>The output parameter of the tendon - axial force</returns>
        public override double RetrieveConstraintValue(ref cPlugin plugin)
        {
            // NOTE:  Tendon results are retrieved through the frame force results, as they are reported 
            // in the same form as for a frame object.
            double ReturnValue;
            // FrameForce also returns object and element stations (ObjSta, ElmSta); they are
            // filled but not used to pick the row.
            int NumberResults = 0;
            string[] Obj = null;
            double[] ObjSta = null;
            string[] Elm = null;
            double[] ElmSta = null;
            string[] LoadCase = null;
            string[] StepType = null;
            double[] StepNum = null;
            double[] P = null;
            double[] V2 = null;
            double[] V3 = null;
            double[] T = null;
            double[] M2 = null;
            double[] M3 = null;
            int State = 0;
            // A nonzero return code is turned into an exception, so a failed query never yields a
            // value.
            if ((plugin.sapModel.Results.FrameForce(this.Name, eItemTypeElm.ObjectElm, ref NumberResults, ref Obj, ref ObjSta, ref Elm, ref ElmSta, ref LoadCase, ref StepType, ref StepNum, ref P, ref V2, ref V3, ref T, ref M2, ref M3) != 0))
            {
                throw new Exception("Unable to retrieve tendon force constraint values.");
            }
            else
            {
                // Axial force P is always used here, with no Component switch.
                var returnVals = P;
                bool First = true;
                int Index = -1;
                double? Value = null;
                bool Done = false;
                // An empty result set skips the loop, leaves Index at -1 and leads to the
                // exception below.
                var loopTo = StepNum.Length - 1;
                for (int i = 0; i <= loopTo; i++)
                {
                    if (First || StepNum[i] == State)
                    {
                        switch (this.Location)
                        {
                            // EndI takes the first row returned and stops the loop through Done.
                            case "EndI":
                                {
                                    Index = i;
                                    Done = true;
                                    break;
                                }
                            // EndJ keeps overwriting Index and so ends on the last row returned.
                            case "EndJ":
                                {
                                    Index = i;
                                    break;
                                }
                            // For P values 10, 12, 12 Max picks index 1, because the strict
                            // comparison keeps the earlier of equal values.
                            case "Max":
                                {
                                    if (!Value.HasValue || returnVals[i] > Value)
                                    {
                                        Value = returnVals[i];
                                        Index = i;
                                    }
                                    break;
                                }
                            // For P values 10, -4, 6 Min picks index 1 with -4.
                            case "Min":
                                {
                                    if (!Value.HasValue || returnVals[i] < Value)
                                    {
                                        Value = returnVals[i];
                                        Index = i;
                                    }
                                    break;
                                }
                        }
                    }
                    if (Done)
                    {
                        break;
                    }
                }
                // An unrecognised Location never sets Index, so it ends in this exception.
                if ((Index >= 0))
                {
                    ReturnValue = returnVals[Index];
                }
                else
                {
                    throw new Exception("Unable to extract tendon force constraint values.");
                }
            }
            return ReturnValue;
        }
        
        // 
        // Methods relating to serialization
        // 
        
        public override void Serialize(cWriteStream stream)
        {
            if ((stream == null))
            {
                throw new ArgumentNullException();
            }
            // Written before the base data so Deserialize can read the version first.
            stream.Write("_ClassVersion", 1);
            base.Serialize(stream);
        }
        
        public override void Deserialize(cReadStream stream)
        {
            if ((stream == null))
            {
                throw new ArgumentNullException();
            }
            int StoredClassVersion = 0;
            stream.Read("_ClassVersion", ref StoredClassVersion);
            // Stored versions up to 1 are read through the base class; anything newer throws
            // instead of being read with an unknown layout.
            if ((StoredClassVersion <= 1))
            {
                base.Deserialize(stream);
            }
            else
            {
                throw new ArgumentOutOfRangeException("_ClassVersion", "Unknown class version");
            }
        }
    }
}
