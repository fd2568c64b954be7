/*
 * Builds a dense synthetic set of points from twelve measured ones and fits the CCFM2 model to it.
 * DataGeneration reads points 0–5 and 6–11 by index as two parallel series. It fits power laws in
 * log space and scales measured anchors to estimate speed and airflow on each series at 17 torque
 * levels. Between the two series it puts 5 points per level, giving 85. CalculateConstants fits
 * those points inside a temporary one-step session, copies the constants and error back, and then
 * evaluates the constants at the step's real measured points.
 */
using System;
using System.Linq;
using ECM_Objects.ZALVOLOR.Airflow;
using EcmMath.ZALVOLOR.Math;

namespace AirflowCharacterization
{
    #region QuickCharacterization Class Declaration

    /// <summary>
    /// Main class which carries out the characterization.
    /// </summary>
    public static class QuickCharacterization
    {
        #region Public methods

        public static bool CalculateConstants(ref Session session, bool manual)
        {
            // A temporary session keeps the generated points from replacing the step's measured
            // OriginalPoints.
            Session tempSession = new Session();

            SessionStep tempStep = new SessionStep();

            tempStep.Name = session.CurrentSessionStep.Name;

            tempStep.MaxAirFlow = session.CurrentSessionStep.MaxAirFlow;

            // Needed for manual mode, where CCFM2 evaluates these constants instead of fitting.
            tempStep.CalculatedConstants = session.CurrentSessionStep.CalculatedConstants;

            tempStep.OriginalPoints = DataGeneration(session.CurrentSessionStep);

            tempSession.SessionSteps.Add(tempStep);

            // Selects the only step as current, which is the step CCFM2 reads and writes.
            tempSession.CurrentSessionStepIndex = tempSession.SessionSteps.Count - 1;

            foreach (Point item in tempStep.OriginalPoints)
            {
            }

            // In automatic mode the fit runs on the synthetic points; in manual mode the given
            // constants are scored against them.
            if (CCFM2.CalculateConstants(ref tempSession, manual))
            {
                session.CurrentSessionStep.CalculatedConstants = tempSession.CurrentSessionStep.CalculatedConstants;

                session.CurrentSessionStep.StatErrorAmount = tempSession.CurrentSessionStep.StatErrorAmount;

                // CalculatedPoints is rebuilt against the original measured points, so the stored
                // errors compare the model with real data rather than generated data.
                session.CurrentSessionStep.CalculatedPoints.Clear();

                // The step's constants are held in storage form, whether just fitted or entered
                // for a manual run, so they are converted back with kF = 65535 / MaxAirflow.
                double[] a = AirflowHelper.ConvertConstantsFromStorage(new double[] { session.CurrentSessionStep.CalculatedConstants.A0, session.CurrentSessionStep.CalculatedConstants.A1, session.CurrentSessionStep.CalculatedConstants.A2, session.CurrentSessionStep.CalculatedConstants.A3, session.CurrentSessionStep.CalculatedConstants.A4, session.CurrentSessionStep.CalculatedConstants.A5, session.CurrentSessionStep.CalculatedConstants.A6 }, 65535 / session.CurrentSessionStep.MaxAirFlow);

                foreach (Point item in session.CurrentSessionStep.OriginalPoints)
                {
                    // A fresh point carries only torque, speed and airflow; other fields of the
                    // original are not copied.
                    Point itemToAdd = new Point();

                    itemToAdd.TorquePercent = item.TorquePercent;
                    itemToAdd.Speed = item.Speed;
                    itemToAdd.ActualAirflow = item.ActualAirflow;

                    double torquePercent = a[0] +
                                           a[1] * itemToAdd.ActualAirflow +
                                           a[2] * itemToAdd.Speed +
                                           a[3] * Math.Pow(itemToAdd.Speed, a[6]) +
                                           a[4] * Math.Pow(itemToAdd.ActualAirflow, CCFM2.AirflowExponent) +
                                           a[5] * itemToAdd.ActualAirflow * item.Speed;

                    // Clamped to 0–100 as in CCFM2, e.g. −3.2 becomes 0.
                    if (torquePercent > 100)
                    {
                        torquePercent = 100;
                    }
                    else if (torquePercent < 0)
                    {
                        torquePercent = 0;
                    }

                    float absDiff = (float)Math.Abs(itemToAdd.TorquePercent - torquePercent);

                    // Only absolute error is recorded; the relative error is 0.
                    PointRegressionError reg = new PointRegressionError(absDiff, 0, absDiff);

                    itemToAdd.RegressionError = reg;

                    itemToAdd.TorquePercent = torquePercent;

                    session.CurrentSessionStep.CalculatedPoints.Add(itemToAdd);
                }

                return true;
            }
            else
            {
                return false;
            }
        }

        #endregion

        #region Private methods

        /// <summary>
        /// Needs at least twelve points in a fixed order, with positive torque, speed and airflow
        /// since their logs are taken. Points 0–5 are used as anchors at torque levels 6, 10, 20,
        /// 40, 60 and 80 on the first series, and points 6–11 play the same role on the second.
        /// </summary>
        private static PointCollection DataGeneration(SessionStep step)
        {
            OptimizationInput input = new OptimizationInput();

            input.Points = step.OriginalPoints;

            input.MaxAirflow = step.MaxAirFlow;

            input.Constants = step.OriginalConstants;

            input.CalcConstants = step.CalculatedConstants;

            double[] Ctrq = new double[2];

            double[] Cslp = new double[2];

            // Working buffers shared by the four three-point fits below, each fully overwritten
            // before use.
            double[] xf = new double[3], yf = new double[3], xyf = new double[3], x2f = new double[3];

            for (int i = 0; i < 3; i++)
            {
                // Fits log(torque/speed) = b0 + b1·log(torque) over points 0–2; after
                // exponentiation, torque/speed ≈ Ctrq[0]·torque^Ctrq[1].
                xf[i] = Math.Log(input.Points[i].TorquePercent);

                yf[i] = Math.Log(input.Points[i].TorquePercent / input.Points[i].Speed);

                xyf[i] = xf[i] * yf[i];

                x2f[i] = Math.Pow(xf[i], 2);
            }

            // Least-squares slope (Σxy − ȳΣx)/(Σx² − x̄Σx); three equal torques make the
            // denominator 0 and the result infinite or NaN.
            Ctrq[1] = (xyf.Sum() - yf.Average() * xf.Sum()) / (x2f.Sum() - xf.Average() * xf.Sum());

            Ctrq[0] = yf.Average() - Ctrq[1] * xf.Average();

            Ctrq[0] = Math.Exp(Ctrq[0]);

            // Same fit on points 6–8 of the second series gives Cslp.
            for (int i = 0; i < 3; i++)
            {
                xf[i] = Math.Log(input.Points[6 + i].TorquePercent);

                yf[i] = Math.Log(input.Points[6 + i].TorquePercent / input.Points[6 + i].Speed);

                xyf[i] = xf[i] * yf[i];

                x2f[i] = Math.Pow(xf[i], 2);
            }

            Cslp[1] = (xyf.Sum() - yf.Average() * xf.Sum()) / (x2f.Sum() - xf.Average() * xf.Sum());

            Cslp[0] = yf.Average() - Cslp[1] * xf.Average();

            Cslp[0] = Math.Exp(Cslp[0]);

            double[] Caf = new double[2];

            double[] Crpm = new double[2];

            // Power law for airflow/speed against torque on points 0–2 (Caf), then on points 6–8
            // (Crpm).
            for (int i = 0; i < 3; i++)
            {
                xf[i] = Math.Log(input.Points[i].TorquePercent);

                yf[i] = Math.Log(input.Points[i].ActualAirflow / input.Points[i].Speed);

                xyf[i] = xf[i] * yf[i];

                x2f[i] = Math.Pow(xf[i], 2);
            }

            Caf[1] = (xyf.Sum() - yf.Average() * xf.Sum()) / (x2f.Sum() - xf.Average() * xf.Sum());

            Caf[0] = yf.Average() - Caf[1] * xf.Average();

            Caf[0] = Math.Exp(Caf[0]);

            for (int i = 0; i < 3; i++)
            {
                xf[i] = Math.Log(input.Points[6 + i].TorquePercent);

                yf[i] = Math.Log(input.Points[6 + i].ActualAirflow / input.Points[6 + i].Speed);

                xyf[i] = xf[i] * yf[i];

                x2f[i] = Math.Pow(xf[i], 2);
            }

            Crpm[1] = (xyf.Sum() - yf.Average() * xf.Sum()) / (x2f.Sum() - xf.Average() * xf.Sum());

            Crpm[0] = yf.Average() - Crpm[1] * xf.Average();

            Crpm[0] = Math.Exp(Crpm[0]);

            // Seventeen torque levels, each producing five points below.
            int[] TorqueSequence = { 6, 7, 8, 10, 12, 13, 15, 17, 20, 25, 30, 40, 50, 60, 70, 80, 90 };

            double[] calculatedC0 = new double[TorqueSequence.Length];

            double[] calculatedC1 = new double[TorqueSequence.Length];

            double[] calculatedY0 = new double[TorqueSequence.Length];

            double[] calculatedY1 = new double[TorqueSequence.Length];

            double[] c1 = new double[TorqueSequence.Length];

            double[] c2 = new double[TorqueSequence.Length];

            #region Predefined formulas

            // C0 and C1 are speeds on the first and second series at this torque level, and Y0 and
            // Y1 are airflows.
            for (int counter = 0; counter < TorqueSequence.Length; counter++)
            {
                // Levels 6, 10 and 20 take speed and airflow straight from the measured points.
                if (TorqueSequence[counter] == 6)
                {
                    calculatedC0[counter] = input.Points[0].Speed;
                    calculatedC1[counter] = input.Points[6].Speed;

                    calculatedY0[counter] = input.Points[0].ActualAirflow;
                    calculatedY1[counter] = input.Points[6].ActualAirflow;
                }
                else if (TorqueSequence[counter] == 10)
                {
                    calculatedC0[counter] = input.Points[1].Speed;
                    calculatedC1[counter] = input.Points[7].Speed;

                    calculatedY0[counter] = input.Points[1].ActualAirflow;
                    calculatedY1[counter] = input.Points[7].ActualAirflow;
                }
                else if (TorqueSequence[counter] < 20)
                {
                    // Levels 7–17 other than 10 use the power laws, e.g. torque 12 with Ctrq =
                    // (0.02, 0.5) gives torque/speed = 0.02·√12 ≈ 0.0693, so speed ≈ 173.2;
                    // airflow is that speed times the fitted airflow/speed.
                    calculatedC0[counter] = TorqueSequence[counter] / (Ctrq[0] * Math.Pow(TorqueSequence[counter], Ctrq[1]));
                    calculatedC1[counter] = TorqueSequence[counter] / (Cslp[0] * Math.Pow(TorqueSequence[counter], Cslp[1]));

                    calculatedY0[counter] = calculatedC0[counter] * Caf[0] * Math.Pow(TorqueSequence[counter], Caf[1]);
                    calculatedY1[counter] = calculatedC1[counter] * Crpm[0] * Math.Pow(TorqueSequence[counter], Crpm[1]);
                }
                else if (TorqueSequence[counter] == 20)
                {
                    calculatedC0[counter] = input.Points[2].Speed;
                    calculatedC1[counter] = input.Points[8].Speed;

                    calculatedY0[counter] = input.Points[2].ActualAirflow;
                    calculatedY1[counter] = input.Points[8].ActualAirflow;
                }
                else if (TorqueSequence[counter] <= 30)
                {
                    // Speed scales as anchorSpeed·√(T/20), treating torque as proportional to
                    // speed², e.g. T 30 with an anchor speed of 1000 gives 1224.7; airflow keeps
                    // the anchor's airflow/speed ratio.
                    calculatedC0[counter] = Math.Pow(TorqueSequence[counter] / (20 / Math.Pow(input.Points[2].Speed, 2)), 0.5);
                    calculatedC1[counter] = Math.Pow(TorqueSequence[counter] / (20 / Math.Pow(input.Points[8].Speed, 2)), 0.5);

                    calculatedY0[counter] = calculatedC0[counter] * input.Points[2].ActualAirflow / input.Points[2].Speed;
                    calculatedY1[counter] = calculatedC1[counter] * input.Points[8].ActualAirflow / input.Points[8].Speed;
                }
                else if (TorqueSequence[counter] <= 50)
                {
                    // Levels 40 and 50 use anchor points 3 and 9 at 40, in the same way as the 20
                    // anchor.
                    calculatedC0[counter] = Math.Pow(TorqueSequence[counter] / (40 / Math.Pow(input.Points[3].Speed, 2)), 0.5);
                    calculatedC1[counter] = Math.Pow(TorqueSequence[counter] / (40 / Math.Pow(input.Points[9].Speed, 2)), 0.5);

                    calculatedY0[counter] = calculatedC0[counter] * input.Points[3].ActualAirflow / input.Points[3].Speed;
                    calculatedY1[counter] = calculatedC1[counter] * input.Points[9].ActualAirflow / input.Points[9].Speed;
                }
                else if (TorqueSequence[counter] <= 70)
                {
                    // Levels 60 and 70 use anchor points 4 and 10 at 60.
                    calculatedC0[counter] = Math.Pow(TorqueSequence[counter] / (60 / Math.Pow(input.Points[4].Speed, 2)), 0.5);
                    calculatedC1[counter] = Math.Pow(TorqueSequence[counter] / (60 / Math.Pow(input.Points[10].Speed, 2)), 0.5);

                    calculatedY0[counter] = calculatedC0[counter] * input.Points[4].ActualAirflow / input.Points[4].Speed;
                    calculatedY1[counter] = calculatedC1[counter] * input.Points[10].ActualAirflow / input.Points[10].Speed;
                }
                else
                {
                    // Levels 80 and 90 use anchor points 5 and 11 at 80.
                    calculatedC0[counter] = Math.Pow(TorqueSequence[counter] / (80 / Math.Pow(input.Points[5].Speed, 2)), 0.5);
                    calculatedC1[counter] = Math.Pow(TorqueSequence[counter] / (80 / Math.Pow(input.Points[11].Speed, 2)), 0.5);

                    calculatedY0[counter] = calculatedC0[counter] * input.Points[5].ActualAirflow / input.Points[5].Speed;
                    calculatedY1[counter] = calculatedC1[counter] * input.Points[11].ActualAirflow / input.Points[11].Speed;
                }

                // Line through (C0, Y0) and (C1, Y1) gives airflow = c1·speed + c2; equal speeds
                // on both series divide by zero.
                c1[counter] = (calculatedY1[counter] - calculatedY0[counter]) / (calculatedC1[counter] - calculatedC0[counter]);

                c2[counter] = calculatedY1[counter] - (c1[counter] * calculatedC1[counter]);
            }

            #endregion

            #region Packing data

            PointCollection genData;

            genData = new PointCollection();

            for (int i = 0; i < TorqueSequence.Length; i++)
            {
                // Five evenly spaced speeds from C0 to C1 inclusive, e.g. 1000 to 1400 gives 1000,
                // 1100, 1200, 1300, 1400, each with airflow read off the line.
                for (int j = 0; j < 5; j++)
                {
                    Point item = new Point();

                    item.TorquePercent = TorqueSequence[i];
                    item.Speed = calculatedC0[i] + ((calculatedC1[i] - calculatedC0[i]) / 4 * j);
                    item.ActualAirflow = c1[i] * item.Speed + c2[i];

                    genData.Add(item);
                }
            }

            #endregion

            return genData;
        }

        #endregion
    }
    #endregion
}
