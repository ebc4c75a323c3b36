/*
 * Drives the form that assigns target-force loads to the selected tendons, where only the axial
 * force and its relative location are used. Form values live in static fields, so they carry over
 * from one instance to the next within the process. On construction, the saved values are copied
 * into the instance state and the view is created. When the user applies, the current values are
 * saved back and then packed into a load record that is handed to the callback layer. The
 * overrides tell the shared target-force base to use zero for every shear, torsion and moment
 * component and its location.
 */
using System;

namespace SAP2000UI
{
    public class AssignLoadsTendonTargetForceViewModel : AssignLoadsTargetForceBaseViewModel
    {
        /// <summary>
        /// The parameterless form passes eViewAction.Undefined and then runs the same setup as the
        /// other constructor.
        /// </summary>
        public AssignLoadsTendonTargetForceViewModel() : base(ZENLELIX.Core.UI.eViewAction.Undefined)
        {
            DoNewActions();
        }

        public AssignLoadsTendonTargetForceViewModel(ZENLELIX.Core.UI.eViewAction viewAction) : base(viewAction)
        {
            DoNewActions();
        }

        /// <summary>
        /// The saved values are restored before UpdateLoadPatternNameList runs, so the pattern list
        /// is built with the saved name. The subscription to LoadPatternsChanged comes only after
        /// the view exists.
        /// </summary>
        private void DoNewActions()
        {
            _IncludeAxial = SavedIncludeAxial;
            _SelectedLoadPatternName = SavedSelectedLoadPatternName;
            _ApplyOption = SavedApplyOption;

            UpdateLoadPatternNameList(_SelectedLoadPatternName);

            CreateView(ViewEnum.AssignLoadsTendonTargetForce, null);

            Events.LoadPatternsChanged += LoadPatternsChanged;
        }

        /// <summary>
        /// Each read builds a new delegate that calls Apply(false). Whether it is enabled is
        /// decided by AssignCommandDelegate.CanExecute.
        /// </summary>
        public AssignCommandDelegate ApplyCommand
        {
            get
            {
                return new AssignCommandDelegate(() => 
                {
                    Apply(false);
                });
            }
        }

        public override string TranslationKey
        {
            get
            {
                return "AssignTendonTargetForceLoads";
            }
        }

        public string txtAssignTendonTargetForceLoads
        {
            get
            {
                return GetTranslation("Assign Tendon Target Force Loads");
            }
        }

        public string txtReplacestendontargetforceloadsthatareassignedtothespecifiedloadpattern
        {
            get
            {
                return GetTranslation("Replaces tendon target force loads that are assigned to the specified load pattern");
            }
        }

        public string txtDeletestendontargetforceloadsthatareassignedtothespecifiedloadpattern
        {
            get
            {
                return GetTranslation("Deletes tendon target force loads that are assigned to the specified load pattern");
            }
        }

        public override ZENLELIX.Core.UI.eSAP2000HelpTopic SAP2000HelpTopic
        {
            get
            {
                return ZENLELIX.Core.UI.eSAP2000HelpTopic.Tendon_Loads_Target_Force;
            }
        }

        public override ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic ZENLELIXBridgeHelpTopic
        {
            get
            {
                return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.Assign_Tendon_Loads__Target_Force;
            }
        }

        /// <summary>
        /// The tendon selection count is what the base uses as the number of selected objects for
        /// this form.
        /// </summary>
        protected override int NumberSelectedObjects()
        {
            return SAPData.NumberSelectedTendonObjects;
        }

        protected override void ResetFormToDefaultValues()
        {
            base.ResetFormToDefaultValues();
        }

        /// <summary>
        /// Saves the axial value and its location from their Value properties, and stores the
        /// pattern name and apply option as they are. The static fields then outlive this instance.
        /// </summary>
        protected override void SaveSharedData()
        {
            SavedIncludeAxial = _IncludeAxial;
            SavedAxial = _Axial.Value;
            SavedAxialRelLoc = _AxialRelLoc.Value;
            SavedSelectedLoadPatternName = _SelectedLoadPatternName;
            SavedApplyOption = _ApplyOption;
        }

        /// <summary>
        /// Raises a property change for ApplyCommand so a bound view reads the command again and
        /// re-checks CanExecute.
        /// </summary>
        protected override void UpdateApply()
        {
            ApplyCommand.RaiseCanExecuteChanged();
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName<AssignLoadsTendonTargetForceViewModel, AssignCommandDelegate>(obj => obj.ApplyCommand));
        }

        protected override void DoApplyCallBack()
        {
            // The shared data is saved first because every load field below is read from the
            // static copies, not from the instance fields.
            SaveSharedData();
            // Turns the saved pattern name into its index among SAPData.NumberLoadPatterns
            // patterns.
            int LCIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName);

            var load = new CSIMDIForm.SAP2000Form.TYTFLoad();
            load.Initialize();
            load.lc = LCIndex;
            // Only slot 1 of the dof, F and RD arrays is set, and it holds the axial flag, force
            // and relative location. The other slots keep whatever Initialize gave them.
            load.dof[1] = SavedIncludeAxial;
            load.F[1] = SavedAxial;
            load.RD[1] = SavedAxialRelLoc;

            CallBackDefinitions.AssignLoadsTendonTargetForce(load, SavedApplyOption);
        }

        protected override double GetSavedAxial()
        {
            return SavedAxial;
        }

        /// <summary>
        /// Shear, torsion and moment do not apply to tendon target force, so these getters and
        /// their location getters return 0.
        /// </summary>
        protected override double GetSavedShear22()
        {
            return 0;
        }

        protected override double GetSavedShear33()
        {
            return 0;
        }

        protected override double GetSavedTorsion()
        {
            return 0;
        }

        protected override double GetSavedMoment22()
        {
            return 0;
        }

        protected override double GetSavedMoment33()
        {
            return 0;
        }

        protected override double GetSavedAxialRelLoc()
        {
            return SavedAxialRelLoc;
        }

        protected override double GetSavedShear22RelLoc()
        {
            return 0;
        }

        protected override double GetSavedShear33RelLoc()
        {
            return 0;
        }

        protected override double GetSavedTorsionRelLoc()
        {
            return 0;
        }

        protected override double GetSavedMoment22RelLoc()
        {
            return 0;
        }

        protected override double GetSavedMoment33RelLoc()
        {
            return 0;
        }

        protected override string GetSavedSelectedLoadPatternName()
        {
            return SavedSelectedLoadPatternName;
        }

        public class AssignCommandDelegate : ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
        {
            public AssignCommandDelegate(Action action) : base(action)
            {
            }
            /// <summary>
            /// The command is enabled only when the shared model is unlocked and at least one
            /// tendon is selected. With zero tendons selected, it stays disabled.
            /// </summary>
            public override bool CanExecute(object parameter)
            {
                return ZENLELIX.Core.UI.ViewModelBase.ModelIsUnlockedShared && SAPData.NumberSelectedTendonObjects > 0;
            }
        }

        /// <summary>
        /// Sets the default apply option to Replace once per process, before any instance reads
        /// SavedApplyOption.
        /// </summary>
        static AssignLoadsTendonTargetForceViewModel()
        {
            SavedApplyOption = ViewModelBaseAssign.eApplyOption.Replace;
        }

        private static bool SavedIncludeAxial = true;

        private static double SavedAxial = 0;

        /// <summary>
        /// A relative location of 0.5 places the default axial target force at mid-length of the
        /// tendon.
        /// </summary>
        private static double SavedAxialRelLoc = 0.5;

        private static string SavedSelectedLoadPatternName = "";

        private static ViewModelBaseAssign.eApplyOption SavedApplyOption;

    }
}
