/*
 * A layered feed-forward network of sigmoid units. The hidden array holds every computed layer,
 * and its last layer serves as the output. Each layer's units read the cached values of the layer
 * before, with layer 0 reading the input units. A network can be built with fresh units, cloned
 * from another network with copied weights, or loaded from a JSON array of weights.
 */
using System;

using Backgammon.GameModel;
using Backgammon.GameModel.Players;
using System.IO;
using Microsoft.Xna.Framework;

using Newtonsoft.Json;

namespace Backgammon2
{
    public class NeuralNetwork
    {
        public InputUnit[] input;
        public HiddenUnit[][] hidden;
        public Random random = new Random();

        /// <summary>
        /// hidden gives the unit count for each layer in order, e.g. {40, 2} makes a 40-unit layer
        /// fed by the inputs and a 2-unit output layer fed by that.
        /// </summary>
        public NeuralNetwork(int input, int[] hidden)
        {
            this.input = new InputUnit[input];
            this.hidden = new HiddenUnit[hidden.Length][];
            for (int i = 0; i < hidden.Length; i++)
            {
                this.hidden[i] = new HiddenUnit[hidden[i]];
            }

            for (int i = 0; i < input; i++)
                this.input[i] = new InputUnit();
            for (int i = 0; i < hidden.Length; i++)
            {
                for (int j = 0; j < hidden[i]; j++)
                {
                    if (i == 0)
                        this.hidden[i][j] = new HiddenUnit(this.input, random);
                    else
                        this.hidden[i][j] = new HiddenUnit(this.hidden[i - 1], random);
                }
            }
        }

        /// <summary>
        /// Builds new units wired among themselves and copies each weight array, so training the
        /// copy does not change the source network.
        /// </summary>
        public NeuralNetwork(NeuralNetwork net)
        {
            this.input = new InputUnit[net.input.Length];
            this.hidden = new HiddenUnit[net.hidden.Length][];
            for (int i = 0; i < input.Length; i++)
                this.input[i] = new InputUnit();
            for (int i = 0; i < net.hidden.Length; i++)
            {
                this.hidden[i] = new HiddenUnit[net.hidden[i].Length];
                for (int j = 0; j < net.hidden[i].Length; j++)
                {
                    if (i == 0)
                        this.hidden[i][j] = new HiddenUnit(this.input, net.hidden[i][j].weights);
                    else
                        this.hidden[i][j] = new HiddenUnit(this.hidden[i - 1], net.hidden[i][j].weights);
                }
            }
        }

        /// <summary>
        /// The JSON is indexed as weights[layer][unit][incoming], and the input count is taken from
        /// the first unit of layer 0. For example, 40 arrays of 201 followed by 2 arrays of 40 give
        /// a 201-40-2 net.
        /// </summary>
        public NeuralNetwork(string path)
        {
            string json = "";
            using (Stream titleStream = TitleContainer.OpenStream(path))
            {
                using (var reader = new StreamReader(titleStream))
                {
                    json = reader.ReadToEnd();
                }
            }

            double[][][] weights = JsonConvert.DeserializeObject<double[][][]>(json);

            this.input = new InputUnit[weights[0][0].Length];
            for (int i = 0; i < input.Length; i++)
                this.input[i] = new InputUnit();


            this.hidden = new HiddenUnit[weights.Length][];
            for (int i = 0; i < hidden.Length; i++)
            {
                this.hidden[i] = new HiddenUnit[weights[i].Length];
                for (int j = 0; j < hidden[i].Length; j++)
                {
                    if (i == 0)
                        this.hidden[i][j] = new HiddenUnit(this.input, weights[i][j]);
                    else
                        this.hidden[i][j] = new HiddenUnit(this.hidden[i - 1], weights[i][j]);
                }
            }
        }

        public void SaveJSON(string resource)
        {

        }
        
        /// <summary>
        /// Loads the inputs and then recomputes layers strictly in order, since each unit reads its
        /// predecessors' cached values; returns a new array each call.
        /// </summary>
        public double[] getValue(double[] input)
        {
            double[] result = new double[hidden[hidden.Length - 1].Length];
            for (int i = 0; i < input.Length; i++)
                this.input[i].setValue(input[i]);
            for (int i = 0; i < hidden.Length; i++)
            {
                for (int j = 0; j < hidden[i].Length; j++)
                {
                    hidden[i][j].recompute();
                }
            }
            for (int j = 0; j < hidden[hidden.Length - 1].Length; j++)
            {
                result[j] = hidden[hidden.Length - 1][j].getValue();
            }

            return result;
        }
        /// <summary>
        /// All units draw from the one shared Random.
        /// </summary>
        public void randomizeAll()
        {
            for (int i = 0; i < hidden.Length; i++)
            {
                for (int j = 0; j < hidden[i].Length; j++)
                {
                    hidden[i][j].randomizeWeights(random);
                }
            }
        }
    }
}
