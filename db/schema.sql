-- Lines/tubes care items and the status saved for each item and activity.
CREATE TABLE IF NOT EXISTS nurse_linetube (
    ltn_slno     serial PRIMARY KEY,
    ltc_maindesc varchar(100) NOT NULL,
    ltc_subdesc  varchar(250) NOT NULL,
    ltd_entdate  timestamp NOT NULL DEFAULT now()
);

CREATE TABLE IF NOT EXISTS nurse_linetube_sett (
    ltn_slno     integer NOT NULL REFERENCES nurse_linetube (ltn_slno),
    lac_activity varchar(50) NOT NULL,
    lan_order    integer NOT NULL,
    lac_status   varchar(1) NOT NULL,
    lad_entdate  timestamp NOT NULL,
    ltc_maindesc varchar(100) NOT NULL,
    PRIMARY KEY (ltn_slno, lac_activity)
);
