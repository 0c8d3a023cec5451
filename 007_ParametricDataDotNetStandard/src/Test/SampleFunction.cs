using System;

namespace ParametricDataDotNetStandard.Test
{
    /// <summary>
    /// Test model that maps four inputs (Alpha to Delta) to four outputs (Tango to Whiskey).
    /// Outputs change only when Calculate runs.
    /// </summary>
    public class SampleFunction
    {
        private float _alpha;
        private float _bravo;
        private float _charlie;
        private float _delta;

        private float _tango;
        private float _uniform;
        private float _victor;
        private float _whiskey;

        public SampleFunction(float a0, float b0, float c0, float d0)
        {
            _alpha = a0;
            _bravo = b0;
            _charlie = c0;
            _delta = d0;
        }

        /// <summary>
        /// Update internal state with new values
        /// </summary>
        /// <param name="setParam">Specification for method target</param>
        /// <param name="value">New value to set</param>
        public void ChangeValue(SetParams setParam, float value)
        {
            switch (setParam)
            {
                case SetParams.Alpha:
                    _alpha = value;
                    break;
                case SetParams.Bravo:
                    _bravo = value;
                    break;
                case SetParams.Charlie:
                    _charlie = value;
                    break;
                case SetParams.Delta:
                    _delta = value;
                    break;
            }
        }

        /// <summary>
        /// Retrieve dependent values from internal state
        /// </summary>
        /// <param name="getParam">Specification for method target</param>
        /// <returns>Dependent value</returns>
        public float GetValue(GetParams getParam)
        {
            switch (getParam)
            {
                case GetParams.Tango:
                    return _tango;
                case GetParams.Uniform:
                    return _uniform;
                case GetParams.Victor:
                    return _victor;
                case GetParams.Whiskey:
                    return _whiskey;
                default:
                    throw new ArgumentOutOfRangeException(nameof(getParam));
            }
        }

        /// <summary>
        /// This is an example method that computes all internal values but doesn't do anything special. In this case, just sinc and addition functions
        /// </summary>
        public void Calculate()
        {
            // a² − b². When it is 0, sin(x)/x is replaced by its limit of 1, which avoids dividing
            // by zero.
            var tempAIsqrd = _alpha * _alpha - _bravo * _bravo;
            var tempSincTerm = tempAIsqrd == 0 ? _charlie : _charlie * Math.Sin(tempAIsqrd) / tempAIsqrd;
            _tango = (float)(_delta + tempSincTerm);

            _uniform = (float)(_delta + Math.Sin(_alpha + _charlie) * Math.Sin(_bravo + _charlie));

            // Rotates Alpha and Bravo by Charlie full turns, scaled by 1/4. For example, when
            // Charlie is 0.25, Victor = Delta + Alpha/4.
            double tempSinRot = Math.Sin(_charlie * 2 * Math.PI) / 4;
            double tempCosRot = Math.Cos(_charlie * 2 * Math.PI) / 4;
            _victor = (float)(_delta + tempSinRot * _alpha + tempCosRot * _bravo);

            // Alpha/Charlie is a float division, so a Charlie of 0 gives infinity or NaN here
            // rather than an exception.
            _whiskey = (float)(Math.Exp(_alpha / _charlie + _delta));
        }
    }
}
