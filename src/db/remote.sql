-- The remote database (Form1.RCONN): the tables that Form1.Write_RD inserts into.
CREATE TABLE gpm_stress (date_time timestamp, monitoring_position integer, frequency double precision, temperature double precision, value double precision);
CREATE TABLE gpm_strain (date_time timestamp, monitoring_position integer, frequency double precision, temperature double precision, value double precision);
CREATE TABLE gpm_deform (date_time timestamp, monitoring_position integer, frequency double precision, temperature double precision, value double precision);
CREATE TABLE tdm_deform_internal (date_time timestamp, monitoring_position integer, frequency double precision, temperature double precision, value double precision);
CREATE TABLE tdm_baro_pressure (date_time timestamp, monitoring_position integer, frequency double precision, temperature double precision, value double precision);
CREATE TABLE tdm_settlement (date_time timestamp, monitoring_position integer, temperature double precision, value double precision);
CREATE TABLE tdm_rainfall (date_time timestamp, monitoring_position integer, acc double precision);
CREATE TABLE tdm_beach_length (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_beach_elevation (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_beach_slope (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_beach_free_height (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_beach_crest_height (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_water_level (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_seepage (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_turbidity (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_dam_slope (date_time timestamp, monitoring_position integer, value double precision);
CREATE TABLE tdm_saturation (
    date_time timestamp, monitoring_position integer, frequency double precision, temperature double precision,
    value double precision, length double precision, voltage varchar(20), signalintensity varchar(20), messagetime timestamp);
