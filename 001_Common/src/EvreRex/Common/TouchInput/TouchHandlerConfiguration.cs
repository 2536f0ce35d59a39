#region Using Directives


#endregion


namespace EvreRex.Common.TouchInput
{
    /// <summary>
    /// Provides a list of configurable properties used by the <see cref="TouchHandler"/> instances.
    /// </summary>
    /// <remarks>
    /// Providing one configuration for multiple <see cref="TouchHandler"/> instances is possible.
    /// </remarks>
    public class TouchHandlerConfiguration
    {

        #region Constructors

        /// <summary>
        /// Initializes a <see cref="TouchHandlerConfiguration"/>.
        /// </summary>
        public TouchHandlerConfiguration()
        {
            // Reassigns the same defaults the field initializers already applied; because the
            // defaults are static fields, both read whatever values they hold when the instance is
            // created.
            DragThreshold = DefaultDragThreshold;
            ElasticBoundReturnTime = DefaultElasticBoundReturnTime;
            KineticDragEnabled = DefaultKineticDragEnabled;
            MaxKineticVelocity = DefaultMaxKineticVelocity;
            AnimationFrameInterval = DefaultAnimationFrameInterval;
            AvgFilterLength = DefaultAvgFilterLength;
            DragHistoryLength = DefaultDragHistoryLength;
            MovingHistoryLength = DefaultMovingHistoryLength;
            MaxOverdragDistance = DefaultMaxOverdragDistance;
            BrakingSpeed = DefaultBrakingSpeed;
        }

        #endregion


        #region Public Properties

        #region BrakingSpeed

        /// <summary>
        /// Static and shared by every instance, so the constructor, the reset method and the
        /// serialize check all compare against this one value.
        /// </summary>
        private static float DefaultBrakingSpeed = 0.005f;
        private float MBrakingSpeed = DefaultBrakingSpeed;

        ///<summary>
        /// Gets or sets the decreasing rate of the velocity over time.
        /// Measured in pixels per milliseconds.
        ///</summary>
        public float BrakingSpeed
        {
            get { return MBrakingSpeed; }
            set { MBrakingSpeed = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// Follows the ShouldSerialize and Reset naming pattern, which tooling finds by property
        /// name. Returns true only when the value differs from the default, so default values stay
        /// out of the output.
        /// </summary>
        protected virtual bool ShouldSerializeBrakingSpeed()
        {
            // Exact float comparison, so a value that differs from 0.005f only by rounding still
            // counts as changed and is written out.
            return MBrakingSpeed != DefaultBrakingSpeed;
        }

        /// <summary>
        /// Restores only this property. Other properties and the static default are left as they
        /// are.
        /// </summary>
        protected virtual void ResetBrakingSpeed()
        {
            MBrakingSpeed = DefaultBrakingSpeed;
        }

        #endregion

        #endregion

        #region AnimationFrameInterval

        /// <summary>
        /// At the default of 40 ms per frame, animations run at 1000 / 40 = 25 frames per second.
        /// </summary>
        private static int DefaultAnimationFrameInterval = 40;
        private int MAnimationFrameInterval = DefaultAnimationFrameInterval;

        /// <summary>
        /// Gets or sets the interval in milliseconds
        /// between consecutive animation frames.
        /// </summary>
        public int AnimationFrameInterval
        {
            get { return MAnimationFrameInterval; }
            set { MAnimationFrameInterval = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// False while the interval is still 40, so only an overridden frame rate is written out.
        /// </summary>
        protected virtual bool ShouldSerializeAnimationFrameInterval()
        {
            return MAnimationFrameInterval != DefaultAnimationFrameInterval;
        }

        protected virtual void ResetAnimationFrameInterval()
        {
            MAnimationFrameInterval = DefaultAnimationFrameInterval;
        }

        #endregion

        #endregion

        #region AvgFilterLength

        /// <summary>
        /// Summary advises 3 to 6. The setter does not enforce that range, so any int, including
        /// zero or a negative value, is stored as given.
        /// </summary>
        private static int DefaultAvgFilterLength = 3;
        private int MAvgFilterLength = DefaultAvgFilterLength;

        /// <summary>
        /// This value determines the length of the average filter which is used
        /// to stabilize the velocity vector after drags (Define between 3 to 6).
        /// </summary>
        public int AvgFilterLength
        {
            get { return MAvgFilterLength; }
            set { MAvgFilterLength = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// True only when the length differs from the default of 3.
        /// </summary>
        protected virtual bool ShouldSerializeAvgFilterLength()
        {
            return MAvgFilterLength != DefaultAvgFilterLength;
        }

        protected virtual void ResetAvgFilterLength()
        {
            MAvgFilterLength = DefaultAvgFilterLength;
        }

        #endregion

        #endregion

        #region DragHistoryLength

        /// <summary>
        /// Summary advises 5 to 7. The setter stores any int unchecked.
        /// </summary>
        private static int DefaultDragHistoryLength = 5;
        private int MDragHistoryLength = DefaultDragHistoryLength;

        /// <summary>
        /// While there is a drag movement points for each mouse event and 
        /// some times invalid destination points are passed to the TouchHandler 
        /// which interfers future data calulation. To filer this invalide points
        /// the client should define a average history length(Define between 5 to 7).
        /// </summary>
        public int DragHistoryLength
        {
            get { return MDragHistoryLength; }
            set { MDragHistoryLength = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// True only when the length differs from the default of 5.
        /// </summary>
        protected virtual bool ShouldSerializeDragHistoryLength()
        {
            return MDragHistoryLength != DefaultDragHistoryLength;
        }

        protected virtual void ResetDragHistoryLength()
        {
            MDragHistoryLength = DefaultDragHistoryLength;
        }

        #endregion

        #endregion

        #region MovingHistoryLength

        /// <summary>
        /// Has the same default of 5 as the drag history, but is kept, reset and serialized on its
        /// own.
        /// </summary>
        private static int DefaultMovingHistoryLength = 5;
        private int MMovingHistoryLeangth = DefaultMovingHistoryLength;

        /// <summary>
        /// To caluculate a average moving factor for each finger for a smooth drag
        /// a History length considered as a history for each moving point. Must be choosen 
        /// between 5 to 7.
        /// </summary>
        public int MovingHistoryLength
        {
            get { return MMovingHistoryLeangth; }
            set { MMovingHistoryLeangth = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// True only when the length differs from the default of 5.
        /// </summary>
        protected virtual bool ShouldSerializeMovingHistoryLength()
        {
            return MMovingHistoryLeangth != DefaultMovingHistoryLength;
        }

        protected virtual void ResetMovingHistoryLength()
        {
            MMovingHistoryLeangth = DefaultMovingHistoryLength;
        }

        #endregion

        #endregion

        #region DragThreshold

        /// <summary>
        /// Default distance of 5 for the click area described below. The setter accepts any int.
        /// </summary>
        private static int DefaultDragThreshold = 5;
        private int MDragTreshold = DefaultDragThreshold;

        /// <summary>
        /// Specifies an area for mouse up and mouse down events to happen. If mouse up 
        /// position is out of this threshold, no click event will be raised.
        /// </summary>
        public int DragThreshold
        {
            get { return MDragTreshold; }
            set { MDragTreshold = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// Compares the backing field with the drag threshold default and returns true only when
        /// they differ.
        /// </summary>
        protected virtual bool ShouldSerializeDragTreshold()
        {
            return MDragTreshold != DefaultDragThreshold;
        }

        /// <summary>
        /// Restores only the drag threshold backing field to its default.
        /// </summary>
        protected virtual void ResetDragTreshold()
        {
            MDragTreshold = DefaultDragThreshold;
        }

        #endregion

        #endregion

        #region MaxKineticVelocity

        /// <summary>
        /// Summary advises 1 to 2. The default of 1.5 is the midpoint of that range, and the setter
        /// does not clamp.
        /// </summary>
        private static float DefaultMaxKineticVelocity = 1.5f;
        private float MMaxKineticVelocity = DefaultMaxKineticVelocity;

        /// <summary>
        /// This value determines the maximum velocity of scrolling items after kinetic drag.
        /// </summary>
        /// <remarks>
        /// Define maximum velocity between 1 and 2. The initial kinetic velocity will be average 
        /// velocity of data tracking when finger released from the screen.
        /// </remarks>
        public float MaxKineticVelocity
        {
            get { return MMaxKineticVelocity; }
            set { MMaxKineticVelocity = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// Exact float comparison against 1.5f.
        /// </summary>
        protected virtual bool ShouldSerializeMaxKineticVelocity()
        {
            return MMaxKineticVelocity != DefaultMaxKineticVelocity;
        }

        protected virtual void ResetMaxKineticVelocity()
        {
            MMaxKineticVelocity = DefaultMaxKineticVelocity;
        }

        #endregion

        #endregion

        #region ElasticBoundReturnTime

        /// <summary>
        /// With the default frame interval of 40 ms, a 200 ms return spans 200 / 40 = 5 animation
        /// frames.
        /// </summary>
        private static int DefaultElasticBoundReturnTime = 200;
        private int MElasticBoundReturnTime = DefaultElasticBoundReturnTime;

        /// <summary>
        /// The elastic replay time in milliseconds.
        /// </summary>
        public int ElasticBoundReturnTime
        {
            get { return MElasticBoundReturnTime; }
            set { MElasticBoundReturnTime = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// True only when the return time differs from the default of 200.
        /// </summary>
        protected virtual bool ShouldSerializeElasticBoundReturnTime()
        {
            return MElasticBoundReturnTime != DefaultElasticBoundReturnTime;
        }

        /// <summary>
        /// Restores the elastic return time backing field to its default.
        /// </summary>
        protected virtual void ResetElasticBoundRetunTime()
        {
            MElasticBoundReturnTime = DefaultElasticBoundReturnTime;
        }

        #endregion

        #endregion

        #region KineticDragEnabled

        /// <summary>
        /// Kinetic dragging is on by default, so only an explicit false differs from the default
        /// and gets serialized.
        /// </summary>
        private static bool DefaultKineticDragEnabled = true;
        private bool MKineticDragEnabled = DefaultKineticDragEnabled;

        /// <summary>
        /// Determines whether kinetic dragging enabled (continue moving
        /// while you have released the fingers).
        /// </summary>
        /// <remarks>
        /// To support kinetic dragging this value must be true.
        /// </remarks>
        public bool KineticDragEnabled
        {
            get { return MKineticDragEnabled; }
            set { MKineticDragEnabled = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// Returns true only when kinetic dragging has been turned off.
        /// </summary>
        protected virtual bool ShouldSerializeKineticDragEnabled()
        {
            return MKineticDragEnabled != DefaultKineticDragEnabled;
        }

        protected virtual void ResetKineticDragEnabled()
        {
            MKineticDragEnabled = DefaultKineticDragEnabled;
        }

        #endregion

        #endregion

        #region MaxOverdragDistance

        /// <summary>
        /// Default overdrag limit of 20. The setter stores any int unchecked.
        /// </summary>
        private static int DefaultMaxOverdragDistance = 20;
        private int MMaxOverdragDistance = DefaultMaxOverdragDistance;

        /// <summary>
        /// This value determines the maximal over drag distance after object reach its boundaries.
        /// If object insignificantly go far from it's boundaries, then it's better to use elastic
        /// boundaries, otherwise the drag will be elastic.  
        /// </summary>
        public int MaxOverdragDistance
        {
            get { return MMaxOverdragDistance; }
            set { MMaxOverdragDistance = value; }
        }

        #region XmlHelperMethods

        /// <summary>
        /// True only when the distance differs from the default of 20.
        /// </summary>
        protected virtual bool ShouldSerializeMaxOverdragDistance()
        {
            return MMaxOverdragDistance != DefaultMaxOverdragDistance;
        }

        protected virtual void ResetMaxOverdragDistance()
        {
            MMaxOverdragDistance = DefaultMaxOverdragDistance;
        }

        #endregion

        #endregion

        #endregion

    }
}
