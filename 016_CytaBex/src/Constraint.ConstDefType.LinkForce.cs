/*
 * Reads one force component from a link object's analysis results and reduces it to a single
 * constraint value. CheckValidity confirms the link exists by asking the model for its GUID.
 * RetrieveConstraintValue calls Results.LinkForce, picks the result array named by Component, and
 * then picks one row by Location: the first row, the last row, the largest value or the smallest
 * value. Serialize writes a class version ahead of the base class data, and Deserialize reads the
 * version back first, so the two must stay in the same order.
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
    /// Constraint definition bound to a link object by its Name, with its output chosen by the
    /// inherited Component and Location strings.
    /// </summary>
    [Serializable]
    [ComVisible(false)]
    internal class ConstraintDefTypeLinkForce : ConstraintDefinitionBase
    {
        
        // Constructor
        public ConstraintDefTypeLinkForce()
        {
        }
        
        /// <summary>
        /// Fixed tag returned for this definition class; the tendon class returns a different tag.
        /// </summary>
        public override int ClassTypeTag
        {
            get
            {
                return 8;
            }
        }
        
        // 
        // Needed methods and properties inherited from ConstraintDefinitionBase
        // 
        
        public override string Type
        {
            get
            {
                return "Link Force";
            }
        }
        
        // Needed methods and properties dealing with the associated object (in the case of links, 
        // frames and shells) from ConstraintDefinitionBase
        
        public override bool CheckValidity(ref cPlugin plugin)
        {
            // The GUID itself is discarded; only the API return code matters here, and a nonzero
            // code means the link name is not found, so the constraint is reported invalid.
            string GUID = "";
            if ((plugin.sapModel.LinkObj.GetGUID(this.Name, ref GUID) != 0))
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
        /// <returns>The output parameter of the link</returns>
        public override double RetrieveConstraintValue(ref cPlugin plugin)
        {
            // The arrays start null and are filled by the API call through ref parameters; each
            // has one entry per result row, all indexed alike.
            double ReturnValue;
            int NumberResults = 0;
            string[] Obj = null;
            string[] Elm = null;
            string[] PointElm = null;
            string[] LoadCase = null;
            string[] StepType = null;
            double[] StepNum = null;
            double[] P = null;
            double[] V2 = null;
            double[] V3 = null;
            double[] T = null;
            double[] M2 = null;
            double[] M3 = null;
            double[] returnVals = null;
            int State = 0;
            // A nonzero return code from LinkForce is treated as failure and becomes an exception
            // instead of a default value, so callers never receive a silent zero.
            if ((plugin.sapModel.Results.LinkForce(this.Name, eItemTypeElm.ObjectElm, ref NumberResults, ref Obj, ref Elm, ref PointElm, ref LoadCase, ref StepType, ref StepNum, ref P, ref V2, ref V3, ref T, ref M2, ref M3) != 0))
            {
                throw new Exception("Unable to retrieve link force constraint values.");
            }
            else
            {
                // Component picks one of the six parallel arrays; every later read goes through
                // returnVals, so a new component name must be added here.
                switch (this.Component)
                {
                    case "P":
                        {
                            returnVals = P;
                            break;
                        }
                    case "V2":
                        {
                            returnVals = V2;
                            break;
                        }
                    case "V3":
                        {
                            returnVals = V3;
                            break;
                        }
                    case "T":
                        {
                            returnVals = T;
                            break;
                        }
                    case "M2":
                        {
                            returnVals = M2;
                            break;
                        }
                    case "M3":
                        {
                            returnVals = M3;
                            break;
                        }
                }
                // Index records the chosen row and stays -1 until some Location case picks one;
                // Value holds the running extreme for Max and Min.
                bool First = true;
                int Index = -1;
                double? Value = null;
                bool Done = false;
                // With zero result rows the loop body never runs, Index stays -1 and the exception
                // below is thrown.
                var loopTo = StepNum.Length - 1;
                for (int i = 0; i <= loopTo; i++)
                {
                    if (First || StepNum[i] == State)
                    {
                        switch (this.Location)
                        {
                            // EndI takes the first row reached and sets Done so the loop stops at
                            // once.
                            case "EndI":
                                {
                                    Index = i;
                                    Done = true;
                                    break;
                                }
                            // EndJ overwrites Index on every row and never stops early, so it ends
                            // on the last row returned.
                            case "EndJ":
                                {
                                    Index = i;
                                    break;
                                }
                            // Max keeps the strictly larger value, so ties keep the earlier row;
                            // for values 3, -5, 7 Value goes 3, 3, 7 and Index ends at 2.
                            case "Max":
                                {
                                    if (!Value.HasValue || returnVals[i] > Value)
                                    {
                                        Value = returnVals[i];
                                        Index = i;
                                    }
                                    break;
                                }
                            // Min mirrors Max; for values 3, -5, 7 Value goes 3, -5, -5 and Index
                            // ends at 1.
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
                // A Location string matching none of the four cases leaves Index at -1 and ends in
                // this exception.
                if ((Index >= 0))
                {
                    ReturnValue = returnVals[Index];
                }
                else
                {
                    throw new Exception("Unable to extract link force constraint values.");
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
            // The version must be written before the base data because Deserialize reads it first
            // to decide how to read the rest.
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
            // Versions 1 and below go to the base reader; a higher stored version is rejected
            // rather than read with an unknown layout.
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
