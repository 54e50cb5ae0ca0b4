namespace DomeMapPoint_Org
{
    /// <summary>
    /// Obalový typ simulující integer předávaný odkazem.
    /// </summary>
    public class MyInteger
    {
        /// <summary>
        /// Hodnota simulující integer (Lze upravit na veškeré patřičné typy integerů).
        /// </summary>
        public int val;
    }
    /// <summary>
    /// Keeps normal and flipped calibration sets apart. Each stored point takes up to six slots:
    /// the point, its ±360 azimuth copies, and the same three mirrored over the zenith.
    /// </summary>
    public class DomeMapPoint_Dll
    {
        /// <summary>
        /// Pole bodů normálního režimu (Puvodní pole před exapendem).
        /// </summary>
        private Point[] points_original_normal;

        /// <summary>
        /// Pole bodů opozitního režimu (Puvodní pole před exapendem).
        /// </summary>
        private Point[] points_original_oposite;

        /// <summary>
        /// Proměnné pro optimalizace procesu (Sousední, odpovídající taxidermální body).
        /// </summary>
        private Point T1, T2, T3;

        /// <summary>
        /// Velikost polí bodů normálního a opozitního režimu.
        /// </summary>
        private int n_normal = 0, n_oposite = 0;

        /// <summary>
        /// Proměnné simulující integer. (Zde lze uložit počet normálních a opozitních smyček).
        /// </summary>
        private MyInteger c_normal = new MyInteger();
        private MyInteger c_oposite = new MyInteger();

        /// <summary>
        /// Instance struktur Proportion.
        /// </summary>
        private Proportion[] h_proportions = new Proportion[2];
        private Proportion[] v_proportions = new Proportion[2];

        /// <summary>
        /// Počitadla zapsaných proporcí.
        /// </summary>
        private int ph_counter = 0;
        private int pv_counter = 0;

        /// <summary>
        /// Třída pro porovnání vzdálenosti bodů v normálním režimu.
        /// </summary>
        public class PointComparer : System.Collections.Generic.IComparer<Point>
        {
            /// <summary>
            /// Orders points by ascending distance, so after sorting index 0 is the calibration
            /// point nearest the target. Array.Sort is not stable, so points at equal distance may
            /// come out in any order.
            /// </summary>
            int System.Collections.Generic.IComparer<Point>.Compare(Point x, Point y)
            {
                if (x.distance > y.distance) return 1;
                else if (x.distance < y.distance) return -1;
                else return 0;
            }
        }

        /// <summary>
        /// ccw vrátí prostorovou orientaci společného simplexního grafu (CCW = proti směru).
        /// </summary>
        /// <param name="p0">Souřadnice bodu 0</param>
        /// <param name="p1">Souřadnice bodu 1</param>
        /// <param name="p2">Souřadnice bodu 2</param>
        /// <returns>Hodnota orientace, případně 0 pokud jsou body kolineární.</returns>
        private int ccw(Point p0, Point p1, Point p2)
        {
            //Výpočet orientace pomocí vektorového součinu
            double dx1 = p1.T_az - p0.T_az;
            double dy1 = p1.T_alt - p0.T_alt;
            double dx2 = p2.T_az - p0.T_az;
            double dy2 = p2.T_alt - p0.T_alt;
            // The sign of the 2D cross product of (p1-p0) and (p2-p0) gives the turn direction.
            // For example, p0=(0,0), p1=(1,0), p2=(0,1) gives 1*1-0*0=1, which is
            // counter-clockwise.
            double cp = dx1 * dy2 - dy1 * dx2;
            // A NaN coordinate fails all three comparisons and falls through to -2.
            if (cp == 0.0d) return 0;   //Kolineární body
            else if (cp < 0.0d) return -1;  //Orientace ve směru hodinových ručiček
            else if (cp > 0.0d) return 1;   //Orientace proti směru hodinových ručiček
            else return -2; //Neplatná hodnota (NaN).
        }

        /// <summary>
        /// contains detekuje orientaci cílového bodu T v trojúhelníku T1, T2, T3.
        /// </summary>
        /// <param name="T1">Souřadnice vrcholu 1 trojúhelníku</param>
        /// <param name="T2">Souřadnice vrcholu 2 trojúhelníku</param>
        /// <param name="T3">Souřadnice vrcholu 3 trojúhelníku</param>
        /// <param name="T">Souřadnice cílového bodu</param>
        /// <returns>1, pokud orientace bodu je uvnitř simplexu nebo nula, pokud je orientace bodu je vně simplexu.</returns>
        private int contains(Point T1, Point T2, Point T3, Point T)
        {
            //Porovnání orientace T1, T2 s orientacemi T2 až T3 a T3 až T1
            if (((ccw(T1, T2, T) == 1 || ccw(T1, T2, T) == -1) && ccw(T1, T2, T) == ccw(T2, T3, T)) && ccw(T1, T2, T) == ccw(T3, T1, T)) return 1;
            else return 0;
        }

        /// <summary>
        /// init procedura alokuje potřebný příslušný prostor v paměti.
        /// </summary>
        /// <param name="number_of_points_normal">Počet unikátních bodů daného provedení (Bez replikací)</param>
        /// <param name="number_of_points_oposite">Počet unikátních bodů daného provedení (Bez replikací)</param>
        public void init(int number_of_points_normal, int number_of_points_oposite)
        {
            // Resets the write position, so calling init again discards earlier points.
            c_normal.val = 0;
            // Six slots per point, e.g. 10 points give 60 slots. Points at or above 90 altitude
            // fill only three of them.
            n_normal = number_of_points_normal * 2 * 3; // Trojnásobení az a zdvojnásobení ±y
            points_original_normal = new Point[n_normal]; // Alokace daného bodového pole.

            c_oposite.val = 0;
            n_oposite = number_of_points_oposite * 2 * 3; // Trojnásobení az a zdvojnásobení ±y
            points_original_oposite = new Point[n_oposite]; // Alokace daného bodového pole.
        }

        /// <summary>
        /// addPoint načte bod do příslušného bodového pole (Přejímá kalibrační body do mapovacího algoritmu).
        /// </summary>
        /// <param name="isOpositeMode">Určí, zda je režim normální (0) nebo opozitní (1).</param>
        /// <param name="T_az">Taxidermální azimut.</param>
        /// <param name="T_alt">Taxidermální elevace.</param>
        /// <param name="D_az">Doménový azimut.</param>
        /// <param name="D_alt">Doménová elevace.</param>
        public void addPoint(bool isOpositeMode, double T_az, double T_alt, double D_az, double D_alt)
        {
            Point[] points_original;
            MyInteger c;
            int n;
            // c is shared by reference through MyInteger, so the increments below advance the
            // counter of the chosen mode.
            if (isOpositeMode) { points_original = points_original_oposite; c = c_oposite; n = n_oposite; }
            else { points_original = points_original_normal; c = c_normal; n = n_normal; }

            //Mapovací body (T_az, ±T_alt) jsou pak zdvojeny s body (T_az±360, ±T_alt) pro přechod mezi 0 až 360
            //Pokud už je pak rozdíl T_az mezi body nezanedbatelný (tolerance, např. 345º a 15º dohromady = 0º = Vpravo), rozdíl se vyrovná doménovými souřadnicemi
            if ((T_az - (D_az + 360)) * (T_az - (D_az + 360)) < (T_az - D_az) * (T_az - D_az)) D_az += 360;
            // Moves D_az by ±360 to whichever value lies closest to T_az. For example, T_az=350
            // and D_az=5 gives D_az=365, so interpolation does not sweep across the whole circle.
            if ((T_az - (D_az - 360)) * (T_az - (D_az - 360)) < (T_az - D_az) * (T_az - D_az)) D_az -= 360;

            //Pokud je pole přeplněno, nebude zapisovat další data. (Bezpečnostní opatření).
            if (c.val + 6 <= n)
            {
                // Writes nothing unless a full block of six slots is free. When init was never
                // called, or after exit, n is 0 and every point is dropped.
                points_original[c.val].T_az = T_az;
                points_original[c.val].T_alt = T_alt;
                points_original[c.val].D_az = D_az;
                points_original[c.val].D_alt = D_alt;
                points_original[c.val].distance = 0;
                c.val++;

                // Copies shifted by +360 and -360 let triangles form across the 0/360 seam, e.g.
                // targets near 359 can use a point stored at 2 through its 362 copy.
                points_original[c.val].T_az = T_az + 360;
                points_original[c.val].T_alt = T_alt;
                points_original[c.val].D_az = D_az + 360;
                points_original[c.val].D_alt = D_alt;
                points_original[c.val].distance = 0;
                c.val++;

                points_original[c.val].T_az = T_az - 360;
                points_original[c.val].T_alt = T_alt;
                points_original[c.val].D_az = D_az - 360;
                points_original[c.val].D_alt = D_alt;
                points_original[c.val].distance = 0;
                c.val++;

                // Mirror over the zenith: azimuth turns by 180 and altitude becomes 180-alt. For
                // example, (30, 60) becomes (210, 120), with copies at 570 and -150, so triangles
                // can span the pole.
                if (T_alt < 90)
                {
                    // Keeps the mirrored azimuth within the base range before the ±360 copies are
                    // made. For example, 300 becomes 120, not 480.
                    if ((T_az + 180) > 360) points_original[c.val].T_az = T_az - 180; else points_original[c.val].T_az = T_az + 180;
                    points_original[c.val].T_alt = 180 - T_alt;
                    if ((D_az + 180) > 360) points_original[c.val].D_az = D_az - 180; else points_original[c.val].D_az = D_az + 180;
                    points_original[c.val].D_alt = 180 - D_alt;
                    points_original[c.val].distance = 0;
                    c.val++;

                    if ((T_az + 180) > 360) points_original[c.val].T_az = T_az - 180 + 360; else points_original[c.val].T_az = T_az + 180 + 360;
                    points_original[c.val].T_alt = 180 - T_alt;
                    if ((D_az + 180) > 360) points_original[c.val].D_az = D_az - 180 + 360; else points_original[c.val].D_az = D_az + 180 + 360;
                    points_original[c.val].D_alt = 180 - D_alt;
                    points_original[c.val].distance = 0;
                    c.val++;

                    if ((T_az + 180) > 360) points_original[c.val].T_az = T_az - 180 - 360; else points_original[c.val].T_az = T_az + 180 - 360;
                    points_original[c.val].T_alt = 180 - T_alt;
                    if ((D_az + 180) > 360) points_original[c.val].D_az = D_az - 180 - 360; else points_original[c.val].D_az = D_az + 180 - 360;
                    points_original[c.val].D_alt = 180 - D_alt;
                    points_original[c.val].distance = 0;
                    c.val++;
                }
            }
        }

        /// <summary>
        /// exit vynuluje počitadla a velikosti polí po dokončení mapovacího algoritmu.
        /// </summary>
        public void exit()
        {
            //Vynulování počitadel poměrových arrayů.
            ph_counter = 0; pv_counter = 0;

            //Vynulování počtu bodů v jednotlivých polích.
            n_normal = 0; n_oposite = 0;

            //Vynulování povelů pro přidávání bodů v jednotlivých polích. (Simulace integeru).
            c_normal.val = 0; c_oposite.val = 0;
        }

        /// <summary>
        /// h_proportion pracuje s azimuty a určuje transformační poměry s orientací vodorovně.
        /// </summary>
        /// <param name="T">Taxidermální souřadnice cílového bodu.</param>
        /// <param name="T1">Taxidermální souřadnice bodu 1.</param>
        /// <param name="T2">Taxidermální souřadnice bodu 2.</param>
        private void h_proportion(Point T, Point T1, Point T2)
        {
            // -1 marks "target not between these two vertices", so nothing is recorded for this
            // edge.
            double proportion = -1;

            if (T1.T_az <= T.T_az && T.T_az <= T2.T_az)
            {
                // Linear position of the target along the edge. For example, T1.az=10, T2.az=30,
                // T.az=15 gives 0.25.
                proportion = (T.T_az - T1.T_az) / (T2.T_az - T1.T_az);
            }
            if (T2.T_az <= T.T_az && T.T_az <= T1.T_az)
            {
                // Same fraction measured from T1 when the edge runs downward in azimuth. The
                // result stays 0 at T1 and 1 at T2.
                proportion = 1 - (T.T_az - T2.T_az) / (T1.T_az - T2.T_az);
            }

            if (proportion != -1)
            {
                // Only two slots exist, so calculate stops probing edges once two are recorded.
                h_proportions[ph_counter].T1 = T1;
                h_proportions[ph_counter].T2 = T2;
                h_proportions[ph_counter].proportion = proportion;
                ph_counter++;
            }
        }

        /// <summary>
        /// v_proportion pracuje s elevacemi a určuje transformační poměry s orientací svisle.
        /// </summary>
        /// <param name="T">Taxidermální souřadnice cílového bodu.</param>
        /// <param name="T1">Taxidermální souřadnice bodu 1.</param>
        /// <param name="T2">Taxidermální souřadnice bodu 2.</param>
        private void v_proportion(Point T, Point T1, Point T2)
        {
            // Altitude counterpart of h_proportion, with the same -1 sentinel and 0..1 fraction.
            double proportion = -1;

            if (T1.T_alt <= T.T_alt && T.T_alt <= T2.T_alt)
            {
                proportion = (T.T_alt - T1.T_alt) / (T2.T_alt - T1.T_alt);
            }
            if (T2.T_alt <= T.T_alt && T.T_alt <= T1.T_alt)
            {
                proportion = 1 - (T.T_alt - T2.T_alt) / (T1.T_alt - T2.T_alt);
            }
            if (proportion != -1)
            {
                v_proportions[pv_counter].T1 = T1;
                v_proportions[pv_counter].T2 = T2;
                v_proportions[pv_counter].proportion = proportion;
                pv_counter++;
            }
        }

        /// <summary>
        /// calc_D_point_from_proportion násobí patřičné souřadnice Doménového bodu vůči proporci výsecí z dané proporce.
        /// </summary>
        /// <param name="D1">Source bod 1.</param>
        /// <param name="D2">Source bod 2.</param>
        /// <param name="prop">Daná proporce.</param>
        /// <returns>Doménový bod výsecí.</returns>
        private Point calc_D_point_from_proportion(Point D1, Point D2, double prop)
        {
            // Linear interpolation of the dome coordinates along the edge. Only D_az and D_alt are
            // set, and the other fields stay default.
            return new Point
            {
                D_az = D1.D_az + ((D2.D_az - D1.D_az) * prop),
                D_alt = D1.D_alt + ((D2.D_alt - D1.D_alt) * prop),
            };
        }

        /// <summary>
        /// calculate procedura dělá mapovací výpočty určené pro řízení dómové observatoře.
        /// </summary>
        /// <param name="isOpositeMode">Režim transformace normální (0) nebo opozitní (1).</param>
        /// <param name="az">Taxidermální azimut.</param>
        /// <param name="alt">Taxidermální elevace.</param>
        /// <param name="accuracy">Přesnost detekce bodu.</param>
        /// <param name="radius">Nejdelší poloměr, po kterém aloritmus hledá odpovídající body.</param>
        /// <returns>Mapovaný Doménový bod.</returns>
        public Point calculate(bool isOpositeMode, double az, double alt, double accuracy, double radius)
        {
            // The result starts with dome altitude equal to the telescope altitude and a dome
            // azimuth of 0.
            Point T = new Point();
            T.T_az = az; T.T_alt = alt;
            T.D_az = 0.0d; T.D_alt = alt; T.distance = 0;
            // The proportion counters must be zeroed per call because the h and v arrays hold only
            // two entries each.
            int n = 0; ph_counter = 0; pv_counter = 0;
            int i = 0;
            double mean_distance = 0.0d;
            int counter = 0; int counter2 = 1; int counter3 = 2;
            Point[] points;
            // points refers to the stored array itself, so the distances written below and the
            // sort reorder the stored calibration points in place.
            if (isOpositeMode) { n = c_oposite.val; points = points_original_oposite; }
            else { n = c_normal.val; points = points_original_normal; }

            //Pokud je pole prázdné - všechny body vynulovány.
            if (n == 0) { T.D_az = -1; T.D_alt = -1; return T; }

            //Výpočet meritorní vzdálenosti každého bodu qvůli filtrace.
            for (i = 0; i < n; i++)
            {
                // Plain Euclidean distance in degrees of azimuth and altitude. The ±360 copies get
                // their own distances, so the nearest copy wins.
                points[i].distance = System.Math.Sqrt((points[i].T_az - az) * (points[i].T_az - az) + (points[i].T_alt - alt) * (points[i].T_alt - alt));

                //Pokud je vzdálenost detekovaného bodu menší než akuraximitní vzdálenost, vezme se tento bod.
                if (points[i].distance <= accuracy)
                {
                    // Snaps to a calibration point within accuracy and returns its dome position
                    // without interpolation. All three cached vertices become that point.
                    T = points[i];
                    T.D_az = ((points[i].D_az % 360) + 360) % 360;
                    T.D_alt = points[i].D_alt;
                    counter3 = i; counter2 = i; counter = i;
                    T1 = points[counter]; T2 = points[counter2]; T3 = points[counter3];
                    return T;
                }

                //Součet vzdáleností.
                mean_distance += points[i].distance;
            }

            //Mean procedura
            mean_distance /= n;

            //Seřazení od nejbližších po nejdélších vzdálenosti.
            System.Array.Sort(points, 0, n, new PointComparer());

            //A priori domněnky
            counter = 0; counter2 = 1; counter3 = 2;
            // counter stays 0 throughout, so the nearest point is always one vertex of the
            // triangle.
            int kon1 = 0, kon2 = 0;

            //Běh procedurami contains s omezením radiusem.
            while (kon2 == 0 && contains(points[counter], points[counter2], points[counter3], T) == 0)
            {
                kon1 = 0;
                while (kon1 == 0 && contains(points[counter], points[counter2], points[counter3], T) == 0)
                {
                    // The third vertex advances and skips the index of the second vertex, so no
                    // triangle repeats a vertex.
                    counter3 = (counter3 + 1) == counter2 ? counter3 + 2 : counter3 + 1; //Inkrementace výběru okolních bodů.
                    // Stops when the points run out or the next candidate lies beyond radius.
                    // Because the array is sorted, every later point is farther still.
                    if (counter3 >= n || points[counter3].distance > radius) kon1 = 1;
                }

                // A target lying exactly on an edge or vertex gives ccw 0 and is treated as
                // outside.
                if (counter3 < n && contains(points[counter], points[counter2], points[counter3], T) == 1)
                {
                    break;
                } //Našel odpovídající trojúhelník na ploše.
                // Tries the next second vertex. counter3 restarts at 1 so the inner step begins
                // again from the nearest remaining point.
                counter2++; counter3 = 1; //Inkrementace pro výběr jiného trojúhelníka.
                if (counter2 >= n || points[counter2].distance > radius) kon2 = 1; //Pokud trigger spusně - Nebyl nalezen snapovací bod, tak se vynulují souřadnice.
            }

            // Any exhausted search returns -1/-1 and caches the nearest point as all three
            // vertices.
            if (counter >= n || counter2 >= n || counter3 >= n || kon1 == 1 || kon2 == 1)
            {
                //Pokud nejsou kandidátské body validní, resetuje detekci.
                T.D_az = -1; T.D_alt = -1; T1 = points[0]; T2 = points[0]; T3 = points[0]; return T;
            }
            else if (contains(points[counter], points[counter2], points[counter3], T) == 1)
            {
                //Výpočet Doménových souřadnice pro nalezený bod.

                //Transformace souřadnic T do D.

                double D_az_temp = 0.0d, D_alt_temp = 0.0d;

                //Pokud jsou kandidátské body kolaterální, vrací konstantní výsledek.
                if (points[counter].D_az == points[counter2].D_az && points[counter].D_az == points[counter3].D_az)
                {
                    // When all three vertices share one dome azimuth, the result takes it directly
                    // and D_alt_temp stays 0.
                    D_az_temp = points[counter].D_az;
                }
                else
                {

                    // Records up to two edges whose azimuth span contains the target. The third
                    // edge is tried only when fewer than two matched.
                    h_proportion(T, points[counter], points[counter2]);
                    h_proportion(T, points[counter2], points[counter3]);
                    if (ph_counter != 2)
                        h_proportion(T, points[counter3], points[counter]);

                    v_proportion(T, points[counter], points[counter2]);
                    v_proportion(T, points[counter2], points[counter3]);
                    if (pv_counter != 2)
                        v_proportion(T, points[counter3], points[counter]);

                    // v0/v1 are points on two triangle edges at the target's altitude, and h0/h1
                    // are points at its azimuth, both mapped to dome coordinates.
                    Point D_points_v0 = calc_D_point_from_proportion(v_proportions[0].T1, v_proportions[0].T2, v_proportions[0].proportion);
                    Point D_points_v1 = calc_D_point_from_proportion(v_proportions[1].T1, v_proportions[1].T2, v_proportions[1].proportion);
                    Point D_points_h0 = calc_D_point_from_proportion(h_proportions[0].T1, h_proportions[0].T2, h_proportions[0].proportion);
                    Point D_points_h1 = calc_D_point_from_proportion(h_proportions[1].T1, h_proportions[1].T2, h_proportions[1].proportion);

                    //Subprocedura popisuje Doménový azimut jako: Spojnice Long či Previs El, Short či Previs Az

                    if (D_points_h0.D_az == D_points_h1.D_az && D_points_v0.D_az == D_points_v1.D_az) D_az_temp = D_points_h0.D_az; //Pod a nad (v) nebo vlevo a vpravo (h) jsou stejný body.
                    else if (D_points_v0.D_alt == D_points_v1.D_alt && D_points_h0.D_alt == D_points_h1.D_alt) D_az_temp = D_points_v0.D_az; //Pod pozorovatlen je proinverzován, či nad.
                    else if (D_points_h0.D_az == D_points_h1.D_az && D_points_h0.D_alt == D_points_h1.D_alt) D_az_temp = D_points_h0.D_az; //Bez procedura, tj. spojnice stejných bodů.
                    else if (D_points_v0.D_az == D_points_v1.D_az && D_points_v0.D_alt == D_points_v1.D_alt) D_az_temp = D_points_v0.D_az; //± procedura
                    else D_az_temp = (((D_points_v1.D_az - D_points_v0.D_az) * ((D_points_h1.D_az * D_points_h0.D_alt) - (D_points_h0.D_az * D_points_h1.D_alt))) + ((D_points_v0.D_az * D_points_v1.D_alt - D_points_v1.D_az * D_points_v0.D_alt) * (D_points_h1.D_az - D_points_h0.D_az))) / ((D_points_h0.D_alt - D_points_h1.D_alt) * (D_points_v1.D_az - D_points_v0.D_az) + (D_points_v1.D_alt - D_points_v0.D_alt) * (D_points_h1.D_az - D_points_h0.D_az));

                    //Subprocedura popisuje Doménovou elevaci jako: Spojnice Short či Previs Az, Long či Previs El

                    if (D_points_v0.D_az == D_points_v1.D_az) D_alt_temp = T.T_alt; //Pokud se D azimuty rovnají, detekuje se T elevace, v pólu problém
                    else D_alt_temp = (((D_points_v1.D_alt - D_points_v0.D_alt) * D_az_temp) + (D_points_v1.D_az * D_points_v0.D_alt - D_points_v0.D_az * D_points_v1.D_alt)) / (D_points_v1.D_az - D_points_v0.D_az);
                }

                //Derotace výpočteného Doménového azimutu tj. 360 stupňů -> 0 stupňů.
                if (D_az_temp >= 0 && D_az_temp <= 360) T.D_az = D_az_temp;
                else if (D_az_temp < 0) T.D_az = D_az_temp + 360;
                else T.D_az = D_az_temp - 360;

                //Deklanace Doménové elevace.
                T.D_alt = D_alt_temp;
            }
            else
            {
                //Pokud je něco divně, tak navraci base bod.
                T.D_az = points[0].D_az; T.D_alt = points[0].D_alt;
                // All cached vertices fall back to the nearest point.
                counter3 = 0; counter2 = 0; counter = 0;
            }

            //Vyplní globální proměnné polohou pro optimalizaci času.
            T1 = points[counter]; T2 = points[counter2]; T3 = points[counter3];


            //Navrácení bodové struktury
            return T;
        }

        /// <summary>
        /// Returns the cached vertices from the last calculate call.
        /// </summary>
        public Point get_T1() { return T1; }
        public Point get_T2() { return T2; }
        public Point get_T3() { return T3; }
    }

    /// <summary>
    /// Souřadnice mapovaného bodu.
    /// </summary>
    public struct Point
    {
        //Taxidermální souřadnice 
        public double T_az;
        public double T_alt;
        //Domenální souřadnice
        public double D_az;
        public double D_alt;
        //Odstup
        public double distance;
        //Stav bodu
        public TPointStatus status;
        //Pier Flip F/T
        public bool PierFlip;
    }

    /// <summary>
    /// Stavy mapovaných bodů.
    /// </summary>
    public enum TPointStatus : byte
    {
        st_None = 0,
        st_Genrated = 1,
        st_StandardProcMaping = 2,
        st_ManualMapped = 3,
        st_Selected = 5
    }
    
    /// <summary>
    /// One interpolated edge: the two vertices and the 0..1 position of the target between them.
    /// </summary>
    struct Proportion
    {
        public Point T1, T2;
        public double proportion;
    }
}
