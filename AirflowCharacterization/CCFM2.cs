/*
 * Fits a torque model to a session step's measured points, or evaluates given constants against
 * them. The model is torque% = a0 + a1·airflow + a2·speed + a3·speed^a6 + a4·airflow^1.95 +
 * a5·airflow·speed. In manual mode CalculateConstants converts the step's calculated constants out
 * of storage form and recomputes every point with them. Otherwise it hands the points to
 * CalculateConstants_Weighted, which sweeps the speed exponent, runs a weighted least-squares fit
 * at each step and ranks the candidates by R². It then takes the best candidate whose storage-form
 * constants convert and stay within a magnitude limit, and on success leaves it in the static K
 * and A properties.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ECM_Objects.ZALVOLOR.Airflow;
using MathNet.Numerics.LinearRegression;
using MathNet.Numerics;
using EcmMath.ZALVOLOR.Math;

namespace AirflowCharacterization
{
    #region CCFM2 Class Declaration

    /// <summary>
    /// Main class which carries out the characterization.
    /// </summary>
    public static class CCFM2
    {
        private const double Kt = 65535d / 100;
        private const double Ks = 22;

        /// <summary>
        /// Fixed exponent on the airflow term, shared with QuickCharacterization so both evaluate
        /// the same model.
        /// </summary>
        public const double AirflowExponent = 1.95;

        /// <summary>
        /// Coefficients after a round trip to storage form and back; the final predictions use
        /// these, so they show what survives the conversion rather than the raw fit.
        /// </summary>
        public static double A0 { get; private set; }
        public static double A1 { get; private set; }
        public static double A2 { get; private set; }
        public static double A3 { get; private set; }
        public static double A4 { get; private set; }
        public static double A5 { get; private set; }
        public static double A6 { get; private set; }
        /// <summary>
        /// Storage-form constants of the chosen candidate; these are the values written to
        /// output.Constants and so to the step's CalculatedConstants.
        /// </summary>
        public static double K0 { get; private set; }
        public static double K1 { get; private set; }
        public static double K2 { get; private set; }
        public static double K3 { get; private set; }
        public static double K4 { get; private set; }
        public static double K5 { get; private set; }
        public static double K6 { get; private set; }

        #region Public methods

        /// <summary>
        /// Returns true on success and writes results into session.CurrentSessionStep. In manual
        /// mode any exception yields false, while in automatic mode the ArgumentOutOfRangeException
        /// for a zero MaxAirflow is not caught here.
        /// </summary>
        public static bool CalculateConstants(ref Session session, bool manual)
        {
            OptimizationInput input = new OptimizationInput();

            input.Points = session.CurrentSessionStep.OriginalPoints;

            input.MaxAirflow = session.CurrentSessionStep.MaxAirFlow;

            input.Constants = session.CurrentSessionStep.OriginalConstants;

            if (manual)
            {
                input.CalcConstants = session.CurrentSessionStep.CalculatedConstants;

                try
                {
                    OptimizationOutput output = new OptimizationOutput();

                    output.Points = (PointCollection)input.Points.Clone();

                    double[] a;

                    // Calculated constants are kept in storage form, so they are converted with
                    // scale 65535 / MaxAirflow before use; a[6] is the speed exponent.
                    a = AirflowHelper.ConvertConstantsFromStorage(new double[] { input.CalcConstants.A0, input.CalcConstants.A1, input.CalcConstants.A2, input.CalcConstants.A3, input.CalcConstants.A4, input.CalcConstants.A5, input.CalcConstants.A6 }, 65535 / input.MaxAirflow);

                    foreach (Point item in output.Points)
                    {
                        double torquePercent = a[0] +
                                               a[1] * item.ActualAirflow +
                                               a[2] * item.Speed +
                                               a[3] * Math.Pow(item.Speed, a[6]) +
                                               a[4] * Math.Pow(item.ActualAirflow, AirflowExponent) +
                                               a[5] * item.ActualAirflow * item.Speed;

                        // Prediction is clamped to 0–100, e.g. 104.3 becomes 100, giving an error
                        // of 2 against a measured 98.
                        if (torquePercent > 100)
                        {
                            torquePercent = 100;
                        }
                        else if (torquePercent < 0)
                        {
                            torquePercent = 0;
                        }

                        float absDiff = (float)Math.Abs(item.TorquePercent - torquePercent);

                        // Relative error in percent, e.g. measured 50 and predicted 45 give 5 and
                        // 10%; a measured torque of 0 makes this float division give infinity or
                        // NaN instead of throwing.
                        PointRegressionError reg = new PointRegressionError(absDiff, absDiff * 100 / (float)item.TorquePercent, absDiff * 100 / (float)item.TorquePercent);

                        item.RegressionError = reg;

                        item.TorquePercent = torquePercent;
                    }

                    session.CurrentSessionStep.CalculatedPoints = output.Points;

                    session.CurrentSessionStep.CalculatedConstants = input.CalcConstants;

                    session.CurrentSessionStep.OriginalConstants = input.Constants;

                    return true;
                }
                catch
                {
                    return false;
                }
            }
            else
            {
                // Operating mode is mapped onto the optimizer's point type.
                if (session.CurrentSessionStep.OperatingMode == SessionStep.OperatingModeOptions.Map)
                {
                    input.PointsType = OptimizationInput.PointsTypeOptions.Map;
                }
                else
                {
                    input.PointsType = OptimizationInput.PointsTypeOptions.FlatLine;
                }

                OptimizationOutput output;

                // Constants are copied field by field into the step's existing CalculatedConstants
                // object; they are the storage-form K values, which matches what the manual path
                // expects to read.
                if (CalculateConstants_Weighted(input, out output))
                {
                    session.CurrentSessionStep.CalculatedPoints = output.Points;

                    session.CurrentSessionStep.CalculatedConstants.A0 = output.Constants.A0;
                    session.CurrentSessionStep.CalculatedConstants.A1 = output.Constants.A1;
                    session.CurrentSessionStep.CalculatedConstants.A2 = output.Constants.A2;
                    session.CurrentSessionStep.CalculatedConstants.A3 = output.Constants.A3;
                    session.CurrentSessionStep.CalculatedConstants.A4 = output.Constants.A4;
                    session.CurrentSessionStep.CalculatedConstants.A5 = output.Constants.A5;
                    session.CurrentSessionStep.CalculatedConstants.A6 = output.Constants.A6;

                    session.CurrentSessionStep.StatErrorAmount = output.R2ErrorAmount;

                    // Pairs each original point with the output point at the same index, relying
                    // on output.Points being a clone of the same collection in the same order.
                    int counter = 0;

                    foreach (Point item in session.CurrentSessionStep.OriginalPoints)
                    {
                        item.CalculatedPoint = output.Points[counter];

                        counter++;
                    }

                    return true;
                }
                else
                {
                    // Clears the fit quality so a failed run does not leave an earlier R² in
                    // place.
                    session.CurrentSessionStep.StatErrorAmount = 0;

                    return false;
                }
            }
        }

        #endregion

        #region Private methods

        /// <summary>
        /// Calculates parameters of a solution curve using the input points
        /// </summary>
        /// <param name="input">Input points</param>
        /// <param name="output">Output points</param>
        /// <returns>True if succesful, otherwise false</returns>
        private static bool CalculateConstants_Weighted(OptimizationInput input, out OptimizationOutput output)
        {
            // Guards the division that produces kF below.
            if (input.MaxAirflow == 0)
            {
                throw new ArgumentOutOfRangeException("maxAirflow");
            }

            // Scale factor passed to both storage conversions, so the round trip uses one
            // consistent factor.
            double kF = 65535 / input.MaxAirflow;
            double R2Error = 0;

            // Parallel lists: R2ErrorList[i] scores ConstantsList[i], and every add or remove must
            // touch both.
            List<double> R2ErrorList = new List<double>();
            List<double[]> ConstantsList = new List<double[]>();

            #region Calculates the R2 error of all possible solutions with the 'q' parameter increasing from 0 to 2 in 0.01 steps

            output = new OptimizationOutput();

            double M0, M1, M2, M3, M4, M5, M6;

            // Each pass fixes the speed exponent q, which makes the model linear in the other
            // coefficients; about 200 candidates are tried.
            for (double q = 0; q <= 2; q += 0.01)
            {
                // Regressor rows are rebuilt on every pass because the third column depends on q.
                List<double[]> xField = new List<double[]>();
                List<double> yField = new List<double>();
                List<double> zField = new List<double>();

                List<double> weight = new List<double>();

                foreach (Point item in input.Points)
                {
                    if (item.Enabled)
                    {
                        // Five regressor columns; the intercept a0 comes from passing true to
                        // Weighted, so the result has six entries with the intercept first.
                        xField.Add(new double[] { item.ActualAirflow, item.Speed, Math.Pow(item.Speed, q), Math.Pow(item.ActualAirflow, AirflowExponent), item.ActualAirflow * item.Speed });

                        yField.Add(item.TorquePercent);

                        // Low-weight points count 0.5, high-weight points 2, and all others 1 in
                        // the least-squares sum.
                        switch (item.Weight)
                        {
                            case Point.WeightOptions.Low:
                                weight.Add(0.5);
                                break;
                            case Point.WeightOptions.High:
                                weight.Add(2);
                                break;
                            default:
                                weight.Add(1);
                                break;
                        }
                    }
                }

                try
                {
                    // A failed solve, e.g. a singular system from too few or collinear points,
                    // drops this q and moves to the next.
                    double[] constants = WeightedRegression.Weighted(xField.ToArray(), yField.ToArray(), weight.ToArray(), true);

                    M0 = constants[0];
                    M1 = constants[1];
                    M2 = constants[2];
                    M3 = constants[3];
                    M4 = constants[4];
                    M5 = constants[5];
                    M6 = q;
                }
                catch (Exception)
                {
                    continue;
                }

                if (!double.IsNaN(M0) && !double.IsNaN(M1) && !double.IsNaN(M2) && !double.IsNaN(M3) && !double.IsNaN(M4) && !double.IsNaN(M5))
                {
                    xField = new List<double[]>();
                    zField = new List<double>();

                    foreach (Point item in input.Points)
                    {
                        if (item.Enabled)
                        {
                            // Second stage refits only the power term: with M0–M5 fixed,
                            // log(residual) = log M3 + M6·log(speed) is linear in log(speed). A
                            // zero or negative residual makes its log −infinity or NaN.
                            xField.Add(new double[] { Math.Log(item.Speed) });

                            zField.Add(Math.Log(item.TorquePercent - M0 - M1 * item.ActualAirflow - M2 * item.Speed - M4 * Math.Pow(item.ActualAirflow, AirflowExponent) - M5 * item.ActualAirflow * item.Speed));
                        }
                    }

                    try
                    {
                        // Reuses the first stage's weights, which line up because both loops visit
                        // the same enabled points.
                        double[] constants = WeightedRegression.Weighted(xField.ToArray(), zField.ToArray(), weight.ToArray(), true);

                        // Intercept gives M3 = e^c0 and slope gives the exponent; if the refit
                        // throws, yields NaN or an exponent above 2, the first-stage M3 and q are
                        // kept.
                        if (!double.IsNaN(constants[0]) && !double.IsNaN(constants[1]) && constants[1] <= 2)
                        {
                            M3 = Math.Exp(constants[0]);

                            M6 = constants[1];
                        }
                    }
                    catch { }

                    if (M6 > 2)
                    {
                        M6 = 2;
                    }
                    else if (M6 < 0)
                    {
                        M6 = 0;
                    }

                    // Predictions follow the same enabled-point order as yField so R² compares
                    // matching points.
                    List<double> estimateMap = new List<double>();

                    foreach (Point item in input.Points)
                    {
                        if (item.Enabled)
                        {
                            double torquePercent = M0 +
                                                   M1 * item.ActualAirflow +
                                                   M2 * item.Speed +
                                                   M3 * Math.Pow(item.Speed, M6) +
                                                   M4 * Math.Pow(item.ActualAirflow, AirflowExponent) +
                                                   M5 * item.ActualAirflow * item.Speed;

                            // Only the upper clamp is applied while ranking candidates, unlike the
                            // 0–100 clamp on the final output.
                            if (torquePercent > 100)
                            {
                                torquePercent = 100;
                            }

                            estimateMap.Add(torquePercent);
                        }
                    }

                    try
                    {
                        // Higher R² means a closer fit; a failure here leaves the candidate out of
                        // the ranking.
                        R2Error = GoodnessOfFit.RSquared(yField, estimateMap);

                        R2ErrorList.Add(R2Error);

                        ConstantsList.Add(new double[] { M0, M1, M2, M3, M4, M5, M6 });
                    }
                    catch (Exception)
                    {
                    }
                }
            }

            #endregion

            #region Finds the solution receiving maximum R2 error

            // Takes the best remaining candidate, tries its storage conversion, and on rejection
            // removes it and retries with the next best.
            bool found = false;

            do
            {
                if (R2ErrorList.Count > 0)
                {
                    R2Error = R2ErrorList.Max();

                    // IndexOf returns the first match, so among equal R² values the candidate
                    // found earliest in the sweep wins.
                    int index = R2ErrorList.IndexOf(R2Error);

                    M0 = ConstantsList[index][0];
                    M1 = ConstantsList[index][1];
                    M2 = ConstantsList[index][2];
                    M3 = ConstantsList[index][3];
                    M4 = ConstantsList[index][4];
                    M5 = ConstantsList[index][5];
                    M6 = ConstantsList[index][6];

                    try
                    {
                        // K and A are overwritten even for a candidate rejected below, so they
                        // only describe the chosen solution when found is true.
                        double[] constantsSend = AirflowHelper.ConvertConstantsToStorage(ConstantsList[index].ToArray(), kF);

                        double[] constantsBack = AirflowHelper.ConvertConstantsFromStorage(constantsSend, kF);

                        K0 = constantsSend[0];
                        K1 = constantsSend[1];
                        K2 = constantsSend[2];
                        K3 = constantsSend[3];
                        K4 = constantsSend[4];
                        K5 = constantsSend[5];
                        K6 = constantsSend[6];

                        A0 = constantsBack[0];
                        A1 = constantsBack[1];
                        A2 = constantsBack[2];
                        A3 = constantsBack[3];
                        A4 = constantsBack[4];
                        A5 = constantsBack[5];
                        A6 = constantsBack[6];
                    }
                    catch (Exception)
                    {
                        // pokud chyba pri prevodu, odstraníme a zkusíme dalsi

                        R2ErrorList.RemoveAt(index);

                        ConstantsList.RemoveAt(index);

                        continue;
                    }

                    // Limit is Half.MaxValue times 2^15 (32768); any storage constant beyond it
                    // drops the candidate.
                    double maxConstant = (double)Half.MaxValue * Math.Pow(2, 15);

                    if (Math.Abs(K0) > maxConstant ||
                        Math.Abs(K1) > maxConstant ||
                        Math.Abs(K2) > maxConstant ||
                        Math.Abs(K3) > maxConstant ||
                        Math.Abs(K4) > maxConstant ||
                        Math.Abs(K5) > maxConstant ||
                        Math.Abs(K6) > maxConstant)
                    {
                        R2ErrorList.RemoveAt(index);

                        ConstantsList.RemoveAt(index);
                    }
                    else
                    {
                        found = true;
                    }
                }
            }
            while (!found && R2ErrorList.Count > 0);

            #endregion

            if (found)
            {
                // All points are returned, disabled ones included, each given a prediction from
                // the round-tripped A constants.
                output.Points = (PointCollection)input.Points.Clone();

                output.Constants = new AirflowConstants(K0, K1, K2, K3, K4, K5, K6);

                output.R2ErrorAmount = R2Error;

                foreach (Point item in output.Points)
                {
                    double torquePercent = A0 +
                                           A1 * item.ActualAirflow +
                                           A2 * item.Speed +
                                           A3 * Math.Pow(item.Speed, A6) +
                                           A4 * Math.Pow(item.ActualAirflow, AirflowExponent) +
                                           A5 * item.ActualAirflow * item.Speed;

                    if (torquePercent > 100)
                    {
                        torquePercent = 100;
                    }
                    else if (torquePercent < 0)
                    {
                        torquePercent = 0;
                    }

                    float absDiff = (float)Math.Abs(item.TorquePercent - torquePercent);

                    // Relative error is left at 0 on this path, unlike the manual path.
                    PointRegressionError reg = new PointRegressionError(absDiff, 0, absDiff);

                    item.RegressionError = reg;

                    item.TorquePercent = torquePercent;
                }

                return true;
            }
            else
            {
                // Callers must check the return value, because output is null on failure.
                output = null;

                return false;
            }
        }

        #endregion
    }
    #endregion
}
